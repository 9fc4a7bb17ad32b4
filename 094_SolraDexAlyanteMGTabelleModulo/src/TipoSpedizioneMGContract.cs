namespace SolraDex.Alyante.MG_TabelleModulo.Contracts
{
	using System;
	using System.Collections.Generic;
	using System.Runtime.Serialization;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;

	/// <summary>
	/// The stored half of a shipment type (TipoSpedizioneMG).
	/// </summary>
	[DataContract(IsReference=true)]
	public abstract class TipoSpedizioneMGContract : BaseEntity, IEntityWithTypedKey<TipoSpedizioneMGContract.TipoSpedizioneMGKey>
	{
		protected TipoSpedizioneMGContract()
		{
		}

		#region Properties
		[DataMember]
		[Mandatory()]
		public System.String Codice
		{
			get { return _codice; }
			set
			{
				if(!object.Equals(value, _codice))
				{
					OnPropertyChanging("Codice");
					_codice = value;
					OnPropertyChanged("Codice");
				}
			}
		}

		private System.String _codice;

		public new TipoSpedizioneMGContract.TipoSpedizioneMGKey CurrentKey
		{
			get { return (TipoSpedizioneMGContract.TipoSpedizioneMGKey)((IEntityWithKey)this).CurrentKey; }
		}
		#endregion

		#region Contract members
		/// <summary>The defaults of a new record; the entity sets its own.</summary>
		protected virtual void SetDefaultValue()
		{
		}

		/// <summary>The summary line of the record: its code and description.</summary>
		public virtual string ShowInfo()
		{
			return Codice;
		}

		/// <summary>Hands the record's summary to a value that shows it.</summary>
		public virtual void FillSinteticaInfo(object value)
		{
		}

		protected virtual void MoveTo(object destination)
		{
		}

		protected virtual void CloneDerivedFields(object cloned)
		{
		}

		public virtual bool PossoSalvare()
		{
			return true;
		}

		public virtual bool PossoCancellare()
		{
			return true;
		}
		#endregion

		#region Equals & GetHashCode & operators
		public override bool Equals(object obj)
		{
			if(!base.Equals(obj)) return false;
			var other = (TipoSpedizioneMGContract)obj;
			if (!object.Equals(this.Codice, other.Codice)) return false;
			if(!this.CustomEqualityEvaluationForAddedItems(other)) return false;
			var comparable = this as ICanExtendEntityEquals<TipoSpedizioneMGContract>;
			if (comparable == null) return true;
			return comparable.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			int partial = (this.Codice == null ? 0 : this.Codice.GetHashCode());
			var comparable = this as ICanExtendEntityEquals<TipoSpedizioneMGContract>;
			if (comparable == null) return partial;
			return partial ^ comparable.ExtendGetHashCode();
		}

		public static bool operator ==(TipoSpedizioneMGContract obj, TipoSpedizioneMGContract other)
		{
			return (object)obj == null ? (object)other == null : obj.Equals(other);
		}

		public static bool operator !=(TipoSpedizioneMGContract obj, TipoSpedizioneMGContract other)
		{
			return !(obj == other);
		}
		#endregion

		#region IEntityWithKey Interface
		public override IEntityKey CreateKey()
		{
			return new TipoSpedizioneMGKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new TipoSpedizioneMGKey((TipoSpedizioneMGContract)currentEntity);
		}
		#endregion

		#region Informations
		public static class Informations
		{
			public const string EntityName = "TipoSpedizioneMG";
			public const string EntitySetName = "TipoSpedizioneMGSet";

			public const string Codice = "Codice";
		}
		#endregion

		[DataContract(IsReference=true)]
		public class TipoSpedizioneMGKey : BaseKey
		{
			public TipoSpedizioneMGKey() : base()
			{
			}

			public TipoSpedizioneMGKey(TipoSpedizioneMGContract currentEntity) : base(currentEntity)
			{
			}

			[DataMember]
			public System.String Codice
			{
				get
				{
					if (this.EntityOwner != null)
						return ((TipoSpedizioneMGContract)this.EntityOwner).Codice;
					return _codice;
				}
				set
				{
					this._codice = value;
					if (this.EntityOwner != null)
						((TipoSpedizioneMGContract)this.EntityOwner).Codice = value;
				}
			}
			private System.String _codice;
		}
	}
}
