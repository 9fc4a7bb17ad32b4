namespace SolraDex.Alyante.PD_TabelleModulo
{
	using System;
	using System.Collections.Generic;
	using System.Runtime.Serialization;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;

	/// <summary>
	/// A project state (PD1E), which the project nodes name by its code (NodoPD.StatoPd1e).
	/// </summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(StatoProgettoPD_Validations))]
	public class StatoProgettoPD : BaseEntity, IEntityWithTypedKey<StatoProgettoPD.StatoProgettoPDKey>
	{
		static StatoProgettoPD()
		{
			// Makes the attributes of the validations class visible to TypeDescriptor-based validation.
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(StatoProgettoPD), typeof(StatoProgettoPD_Validations)), typeof(StatoProgettoPD));
		}

		public StatoProgettoPD()
		{
		}

		#region Properties
		[DataMember]
		[Mandatory()]
		[MaxTextLength(10)]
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

		[DataMember]
		[MaxTextLength(72)]
		public System.String Descr
		{
			get { return _descr; }
			set
			{
				if(!object.Equals(value, _descr))
				{
					OnPropertyChanging("Descr");
					_descr = value;
					OnPropertyChanged("Descr");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(10, 0)]
		public System.Int32 Idprov
		{
			get { return _idprov; }
			set
			{
				if(!object.Equals(value, _idprov))
				{
					OnPropertyChanging("Idprov");
					_idprov = value;
					OnPropertyChanged("Idprov");
				}
			}
		}

		private System.String _codice;
		private System.String _descr;
		private System.Int32 _idprov;

		public new StatoProgettoPD.StatoProgettoPDKey CurrentKey
		{
			get { return (StatoProgettoPD.StatoProgettoPDKey)((IEntityWithKey)this).CurrentKey; }
		}

		#endregion

		#region Equals & GetHashCode & operators
		public override bool Equals(object obj)
		{
			if(!base.Equals(obj)) return false;
			var other = (StatoProgettoPD)obj;
			if (!object.Equals(this.Codice, other.Codice)) return false;
			if(!this.CustomEqualityEvaluationForAddedItems(other)) return false;
			var comparable = this as ICanExtendEntityEquals<StatoProgettoPD>;
			if (comparable == null) return true;
			return comparable.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			int partial = (this.Codice == null ? 0 : this.Codice.GetHashCode());
			var comparable = this as ICanExtendEntityEquals<StatoProgettoPD>;
			if (comparable == null) return partial;
			return partial ^ comparable.ExtendGetHashCode();
		}

		public static bool operator ==(StatoProgettoPD obj, StatoProgettoPD other)
		{
			return (object)obj == null ? (object)other == null : obj.Equals(other);
		}

		public static bool operator !=(StatoProgettoPD obj, StatoProgettoPD other)
		{
			return !(obj == other);
		}
		#endregion

		#region IEntityWithKey Interface
		public override IEntityKey CreateKey()
		{
			return new StatoProgettoPDKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new StatoProgettoPDKey((StatoProgettoPD)currentEntity);
		}
		#endregion

		#region Informations
		public static class Informations
		{
			public const string EntityName = "StatoProgettoPD";
			public const string EntitySetName = "StatoProgettoPDSet";

			public const string Codice = "Codice";
			public const string Descr = "Descr";
			public const string Idprov = "Idprov";
		}
		#endregion

		#region Database Table and Columns Informations
		public static class DatabaseInformations
		{
			public const string TableName = "PD1E_STATIPROGETTO";

			public const string Codice = "PD1E_CODICE";
			public const string Descr = "PD1E_DESCR";
			public const string Idprov = "PD1E_IDPROV";
		}
		#endregion

		[DataContract(IsReference=true)]
		public class StatoProgettoPDKey : BaseKey
		{
			public StatoProgettoPDKey() : base()
			{
			}

			public StatoProgettoPDKey(StatoProgettoPD currentEntity) : base(currentEntity)
			{
			}

			[DataMember]
			public System.String Codice
			{
				get
				{
					if (this.EntityOwner != null)
						return ((StatoProgettoPD)this.EntityOwner).Codice;
					return _codice;
				}
				set
				{
					this._codice = value;
					if (this.EntityOwner != null)
						((StatoProgettoPD)this.EntityOwner).Codice = value;
				}
			}
			private System.String _codice;
		}
	}
}
