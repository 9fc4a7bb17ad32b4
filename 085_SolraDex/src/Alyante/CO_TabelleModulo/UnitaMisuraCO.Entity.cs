namespace SolraDex.Alyante.CO_TabelleModulo
{
	using System;
	using System.Runtime.Serialization;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;

	/// <summary>
	/// A unit of measure of a company (CG0C_UNITAMISURA), identified by company and symbol.
	/// </summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(UnitaMisuraCO_Validations))]
	public class UnitaMisuraCO : BaseEntity, IEntityWithTypedKey<UnitaMisuraCO.UnitaMisuraCOKey>
	{
		static UnitaMisuraCO()
		{
			// Makes the attributes of the validations class visible to TypeDescriptor-based validation.
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(UnitaMisuraCO), typeof(UnitaMisuraCO_Validations)), typeof(UnitaMisuraCO));
		}

		public UnitaMisuraCO()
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
		[MaxTextLength(3)]
		[UpperCase()]
		public System.String Umsigla
		{
			get { return _umsigla; }
			set
			{
				if(!object.Equals(value, _umsigla))
				{
					OnPropertyChanging("Umsigla");
					_umsigla = value;
					OnPropertyChanged("Umsigla");
				}
			}
		}

		[DataMember]
		[MaxTextLength(40)]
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
		private System.String _umsigla;
		private System.String _descr;

		public new UnitaMisuraCO.UnitaMisuraCOKey CurrentKey
		{
			get { return (UnitaMisuraCO.UnitaMisuraCOKey)((IEntityWithKey)this).CurrentKey; }
		}

		#endregion

		#region Equals & GetHashCode & operators
		public override bool Equals(object obj)
		{
			if(!base.Equals(obj)) return false;
			var other = (UnitaMisuraCO)obj;
			if (!object.Equals(this.DittaCg18, other.DittaCg18)) return false;
			if (!object.Equals(this.Umsigla, other.Umsigla)) return false;
			if(!this.CustomEqualityEvaluationForAddedItems(other)) return false;
			var comparable = this as ICanExtendEntityEquals<UnitaMisuraCO>;
			if (comparable == null) return true;
			return comparable.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			int partial = this.DittaCg18.GetHashCode() ^ (this.Umsigla == null ? 0 : this.Umsigla.GetHashCode());
			var comparable = this as ICanExtendEntityEquals<UnitaMisuraCO>;
			if (comparable == null) return partial;
			return partial ^ comparable.ExtendGetHashCode();
		}

		public static bool operator ==(UnitaMisuraCO obj, UnitaMisuraCO other)
		{
			return (object)obj == null ? (object)other == null : obj.Equals(other);
		}

		public static bool operator !=(UnitaMisuraCO obj, UnitaMisuraCO other)
		{
			return !(obj == other);
		}
		#endregion

		#region IEntityWithKey Interface
		public override IEntityKey CreateKey()
		{
			return new UnitaMisuraCOKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new UnitaMisuraCOKey((UnitaMisuraCO)currentEntity);
		}
		#endregion

		#region Informations
		public static class Informations
		{
			public const string EntityName = "UnitaMisuraCO";
			public const string EntitySetName = "UnitaMisuraCOSet";

			public const string DittaCg18 = "DittaCg18";
			public const string Umsigla = "Umsigla";
			public const string Descr = "Descr";
		}
		#endregion

		#region Database Table and Columns Informations
		public static class DatabaseInformations
		{
			public const string TableName = "CG0C_UNITAMISURA";

			public const string DittaCg18 = "CG0C_DITTA_CG18";
			public const string Umsigla = "CG0C_UMSIGLA";
			public const string Descr = "CG0C_DESCR";
		}
		#endregion

		[DataContract(IsReference=true)]
		public class UnitaMisuraCOKey : BaseKey
		{
			public UnitaMisuraCOKey() : base()
			{
			}

			public UnitaMisuraCOKey(UnitaMisuraCO currentEntity) : base(currentEntity)
			{
			}

			[DataMember]
			public System.Decimal DittaCg18
			{
				get
				{
					if (this.EntityOwner != null)
						return ((UnitaMisuraCO)this.EntityOwner).DittaCg18;
					return _dittaCg18;
				}
				set
				{
					this._dittaCg18 = value;
					if (this.EntityOwner != null)
						((UnitaMisuraCO)this.EntityOwner).DittaCg18 = value;
				}
			}
			private System.Decimal _dittaCg18;

			[DataMember]
			public System.String Umsigla
			{
				get
				{
					if (this.EntityOwner != null)
						return ((UnitaMisuraCO)this.EntityOwner).Umsigla;
					return _umsigla;
				}
				set
				{
					this._umsigla = value;
					if (this.EntityOwner != null)
						((UnitaMisuraCO)this.EntityOwner).Umsigla = value;
				}
			}
			private System.String _umsigla;

		}
	}
}
