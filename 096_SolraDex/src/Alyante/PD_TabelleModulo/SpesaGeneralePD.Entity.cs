namespace SolraDex.Alyante.PD_TabelleModulo
{
	using System;
	using System.Collections.Generic;
	using System.Runtime.Serialization;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;

	/// <summary>
	/// A general expense of the company (PD65), the template of the project expenses (SpesaAccessoriaPD,
	/// PD64) as the general activities (AttivitaGeneralePD, PD66) are of the project activities.
	/// </summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(SpesaGeneralePD_Validations))]
	public class SpesaGeneralePD : BaseEntity, IEntityWithTypedKey<SpesaGeneralePD.SpesaGeneralePDKey>
	{
		static SpesaGeneralePD()
		{
			// Makes the attributes of the validations class visible to TypeDescriptor-based validation.
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(SpesaGeneralePD), typeof(SpesaGeneralePD_Validations)), typeof(SpesaGeneralePD));
		}

		public SpesaGeneralePD()
		{
		}

		#region Properties
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(5, 0)]
		public System.Decimal DittaCg18
		{
			get { return _dittaCg18; }
			set
			{
				if(!object.Equals(value, _dittaCg18))
				{
					OnPropertyChanging("DittaCg18");
					_dittaCg18 = value;
					OnPropertyChanged("DittaCg18");
				}
			}
		}

		[DataMember]
		[Mandatory()]
		[MaxTextLength(25)]
		public System.String Codicespesa
		{
			get { return _codicespesa; }
			set
			{
				if(!object.Equals(value, _codicespesa))
				{
					OnPropertyChanging("Codicespesa");
					_codicespesa = value;
					OnPropertyChanged("Codicespesa");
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

		private System.Decimal _dittaCg18;
		private System.String _codicespesa;
		private System.String _descr;

		public new SpesaGeneralePD.SpesaGeneralePDKey CurrentKey
		{
			get { return (SpesaGeneralePD.SpesaGeneralePDKey)((IEntityWithKey)this).CurrentKey; }
		}

		#endregion

		#region Equals & GetHashCode & operators
		public override bool Equals(object obj)
		{
			if(!base.Equals(obj)) return false;
			var other = (SpesaGeneralePD)obj;
			if (!object.Equals(this.DittaCg18, other.DittaCg18)) return false;
			if (!object.Equals(this.Codicespesa, other.Codicespesa)) return false;
			if(!this.CustomEqualityEvaluationForAddedItems(other)) return false;
			var comparable = this as ICanExtendEntityEquals<SpesaGeneralePD>;
			if (comparable == null) return true;
			return comparable.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			int partial = this.DittaCg18.GetHashCode() ^ (this.Codicespesa == null ? 0 : this.Codicespesa.GetHashCode());
			var comparable = this as ICanExtendEntityEquals<SpesaGeneralePD>;
			if (comparable == null) return partial;
			return partial ^ comparable.ExtendGetHashCode();
		}

		public static bool operator ==(SpesaGeneralePD obj, SpesaGeneralePD other)
		{
			return (object)obj == null ? (object)other == null : obj.Equals(other);
		}

		public static bool operator !=(SpesaGeneralePD obj, SpesaGeneralePD other)
		{
			return !(obj == other);
		}
		#endregion

		#region IEntityWithKey Interface
		public override IEntityKey CreateKey()
		{
			return new SpesaGeneralePDKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new SpesaGeneralePDKey((SpesaGeneralePD)currentEntity);
		}
		#endregion

		#region Informations
		public static class Informations
		{
			public const string EntityName = "SpesaGeneralePD";
			public const string EntitySetName = "SpesaGeneralePDSet";

			public const string DittaCg18 = "DittaCg18";
			public const string Codicespesa = "Codicespesa";
			public const string Descr = "Descr";
		}
		#endregion

		#region Database Table and Columns Informations
		public static class DatabaseInformations
		{
			public const string TableName = "PD65_SPESEGEN";

			public const string DittaCg18 = "PD65_DITTA_CG18";
			public const string Codicespesa = "PD65_CODICESPESA";
			public const string Descr = "PD65_DESCR";
		}
		#endregion

		[DataContract(IsReference=true)]
		public class SpesaGeneralePDKey : BaseKey
		{
			public SpesaGeneralePDKey() : base()
			{
			}

			public SpesaGeneralePDKey(SpesaGeneralePD currentEntity) : base(currentEntity)
			{
			}

			[DataMember]
			public System.Decimal DittaCg18
			{
				get
				{
					if (this.EntityOwner != null)
						return ((SpesaGeneralePD)this.EntityOwner).DittaCg18;
					return _dittaCg18;
				}
				set
				{
					this._dittaCg18 = value;
					if (this.EntityOwner != null)
						((SpesaGeneralePD)this.EntityOwner).DittaCg18 = value;
				}
			}
			private System.Decimal _dittaCg18;

			[DataMember]
			public System.String Codicespesa
			{
				get
				{
					if (this.EntityOwner != null)
						return ((SpesaGeneralePD)this.EntityOwner).Codicespesa;
					return _codicespesa;
				}
				set
				{
					this._codicespesa = value;
					if (this.EntityOwner != null)
						((SpesaGeneralePD)this.EntityOwner).Codicespesa = value;
				}
			}
			private System.String _codicespesa;
		}
	}
}
