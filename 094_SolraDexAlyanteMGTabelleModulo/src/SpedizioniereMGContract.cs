namespace SolraDex.Alyante.MG_TabelleModulo.Contracts
{
	using System;
	using System.Collections.Generic;
	using System.Runtime.Serialization;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;

	/// <summary>
	/// The stored half of a forwarding agent (SpedizioniereMG).
	/// </summary>
	[DataContract(IsReference=true)]
	public abstract class SpedizioniereMGContract : BaseEntity, IEntityWithTypedKey<SpedizioniereMGContract.SpedizioniereMGKey>
	{
		protected SpedizioniereMGContract()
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

		public new SpedizioniereMGContract.SpedizioniereMGKey CurrentKey
		{
			get { return (SpedizioniereMGContract.SpedizioniereMGKey)((IEntityWithKey)this).CurrentKey; }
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
			var other = (SpedizioniereMGContract)obj;
			if (!object.Equals(this.Codice, other.Codice)) return false;
			if(!this.CustomEqualityEvaluationForAddedItems(other)) return false;
			var comparable = this as ICanExtendEntityEquals<SpedizioniereMGContract>;
			if (comparable == null) return true;
			return comparable.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			int partial = (this.Codice == null ? 0 : this.Codice.GetHashCode());
			var comparable = this as ICanExtendEntityEquals<SpedizioniereMGContract>;
			if (comparable == null) return partial;
			return partial ^ comparable.ExtendGetHashCode();
		}

		public static bool operator ==(SpedizioniereMGContract obj, SpedizioniereMGContract other)
		{
			return (object)obj == null ? (object)other == null : obj.Equals(other);
		}

		public static bool operator !=(SpedizioniereMGContract obj, SpedizioniereMGContract other)
		{
			return !(obj == other);
		}
		#endregion

		#region IEntityWithKey Interface
		public override IEntityKey CreateKey()
		{
			return new SpedizioniereMGKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new SpedizioniereMGKey((SpedizioniereMGContract)currentEntity);
		}
		#endregion

		#region Informations
		public static class Informations
		{
			public const string EntityName = "SpedizioniereMG";
			public const string EntitySetName = "SpedizioniereMGSet";

			public const string Codice = "Codice";
		}
		#endregion

		[DataContract(IsReference=true)]
		public class SpedizioniereMGKey : BaseKey
		{
			public SpedizioniereMGKey() : base()
			{
			}

			public SpedizioniereMGKey(SpedizioniereMGContract currentEntity) : base(currentEntity)
			{
			}

			[DataMember]
			public System.String Codice
			{
				get
				{
					if (this.EntityOwner != null)
						return ((SpedizioniereMGContract)this.EntityOwner).Codice;
					return _codice;
				}
				set
				{
					this._codice = value;
					if (this.EntityOwner != null)
						((SpedizioniereMGContract)this.EntityOwner).Codice = value;
				}
			}
			private System.String _codice;
		}
	}
}
