namespace SolraDex.Alyante.MG_TabelleModulo
{
	using System;
	using System.Collections.Generic;
	using System.Runtime.Serialization;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;

	/// <summary>
	/// A price list code that covers several articles.
	/// </summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(CodiceListinoPiuArticoliMG_Validations))]
	public class CodiceListinoPiuArticoliMG : BaseEntity, IEntityWithTypedKey<CodiceListinoPiuArticoliMG.CodiceListinoPiuArticoliMGKey>
	{
		static CodiceListinoPiuArticoliMG()
		{
			// Makes the attributes of the validations class visible to TypeDescriptor-based validation.
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(CodiceListinoPiuArticoliMG), typeof(CodiceListinoPiuArticoliMG_Validations)), typeof(CodiceListinoPiuArticoliMG));
		}

		public CodiceListinoPiuArticoliMG()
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
		private System.String _codice;
		private System.String _descr;

		public new CodiceListinoPiuArticoliMG.CodiceListinoPiuArticoliMGKey CurrentKey
		{
			get { return (CodiceListinoPiuArticoliMG.CodiceListinoPiuArticoliMGKey)((IEntityWithKey)this).CurrentKey; }
		}
		#endregion

		#region Equals & GetHashCode & operators
		public override bool Equals(object obj)
		{
			if(!base.Equals(obj)) return false;
			var other = (CodiceListinoPiuArticoliMG)obj;
			if (!object.Equals(this.DittaCg18, other.DittaCg18)) return false;
			if (!object.Equals(this.Codice, other.Codice)) return false;
			if(!this.CustomEqualityEvaluationForAddedItems(other)) return false;
			var comparable = this as ICanExtendEntityEquals<CodiceListinoPiuArticoliMG>;
			if (comparable == null) return true;
			return comparable.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			int partial = this.DittaCg18.GetHashCode() ^ (this.Codice == null ? 0 : this.Codice.GetHashCode());
			var comparable = this as ICanExtendEntityEquals<CodiceListinoPiuArticoliMG>;
			if (comparable == null) return partial;
			return partial ^ comparable.ExtendGetHashCode();
		}

		public static bool operator ==(CodiceListinoPiuArticoliMG obj, CodiceListinoPiuArticoliMG other)
		{
			return (object)obj == null ? (object)other == null : obj.Equals(other);
		}

		public static bool operator !=(CodiceListinoPiuArticoliMG obj, CodiceListinoPiuArticoliMG other)
		{
			return !(obj == other);
		}
		#endregion

		#region IEntityWithKey Interface
		public override IEntityKey CreateKey()
		{
			return new CodiceListinoPiuArticoliMGKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new CodiceListinoPiuArticoliMGKey((CodiceListinoPiuArticoliMG)currentEntity);
		}
		#endregion

		#region Informations
		public static class Informations
		{
			public const string EntityName = "CodiceListinoPiuArticoliMG";
			public const string EntitySetName = "CodiceListinoPiuArticoliMGSet";

			public const string DittaCg18 = "DittaCg18";
			public const string Codice = "Codice";
			public const string Descr = "Descr";
		}
		#endregion

		[DataContract(IsReference=true)]
		public class CodiceListinoPiuArticoliMGKey : BaseKey
		{
			public CodiceListinoPiuArticoliMGKey() : base()
			{
			}

			public CodiceListinoPiuArticoliMGKey(CodiceListinoPiuArticoliMG currentEntity) : base(currentEntity)
			{
			}

			[DataMember]
			public System.Decimal DittaCg18
			{
				get
				{
					if (this.EntityOwner != null)
						return ((CodiceListinoPiuArticoliMG)this.EntityOwner).DittaCg18;
					return _dittaCg18;
				}
				set
				{
					this._dittaCg18 = value;
					if (this.EntityOwner != null)
						((CodiceListinoPiuArticoliMG)this.EntityOwner).DittaCg18 = value;
				}
			}
			private System.Decimal _dittaCg18;

			[DataMember]
			public System.String Codice
			{
				get
				{
					if (this.EntityOwner != null)
						return ((CodiceListinoPiuArticoliMG)this.EntityOwner).Codice;
					return _codice;
				}
				set
				{
					this._codice = value;
					if (this.EntityOwner != null)
						((CodiceListinoPiuArticoliMG)this.EntityOwner).Codice = value;
				}
			}
			private System.String _codice;
		}
	}
}
