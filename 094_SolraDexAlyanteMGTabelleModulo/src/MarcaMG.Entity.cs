namespace SolraDex.Alyante.MG_TabelleModulo
{
	using System;
	using System.Collections.Generic;
	using System.Runtime.Serialization;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;

	/// <summary>
	/// A brand of the articles of a company.
	/// </summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(MarcaMG_Validations))]
	public class MarcaMG : BaseEntity, IEntityWithTypedKey<MarcaMG.MarcaMGKey>
	{
		static MarcaMG()
		{
			// Makes the attributes of the validations class visible to TypeDescriptor-based validation.
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(MarcaMG), typeof(MarcaMG_Validations)), typeof(MarcaMG));
		}

		public MarcaMG()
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
		public System.String CodMarca
		{
			get { return _codMarca; }
			set
			{
				if(!object.Equals(value, _codMarca))
				{
					OnPropertyChanging("CodMarca");
					_codMarca = value;
					OnPropertyChanged("CodMarca");
				}
			}
		}

		[DataMember]
		public System.String Descrmarca
		{
			get { return _descrmarca; }
			set
			{
				if(!object.Equals(value, _descrmarca))
				{
					OnPropertyChanging("Descrmarca");
					_descrmarca = value;
					OnPropertyChanged("Descrmarca");
				}
			}
		}

		[DataMember]
		public System.Nullable<System.Decimal> IdmediaCg99
		{
			get { return _idmediaCg99; }
			set
			{
				if(!object.Equals(value, _idmediaCg99))
				{
					OnPropertyChanging("IdmediaCg99");
					_idmediaCg99 = value;
					OnPropertyChanged("IdmediaCg99");
				}
			}
		}

		[DataMember]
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

		private System.Decimal _dittaCg18;
		private System.String _codMarca;
		private System.String _descrmarca;
		private System.Nullable<System.Decimal> _idmediaCg99;
		private System.Int32 _idprov;

		public new MarcaMG.MarcaMGKey CurrentKey
		{
			get { return (MarcaMG.MarcaMGKey)((IEntityWithKey)this).CurrentKey; }
		}
		#endregion

		#region Equals & GetHashCode & operators
		public override bool Equals(object obj)
		{
			if(!base.Equals(obj)) return false;
			var other = (MarcaMG)obj;
			if (!object.Equals(this.DittaCg18, other.DittaCg18)) return false;
			if (!object.Equals(this.CodMarca, other.CodMarca)) return false;
			if(!this.CustomEqualityEvaluationForAddedItems(other)) return false;
			var comparable = this as ICanExtendEntityEquals<MarcaMG>;
			if (comparable == null) return true;
			return comparable.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			int partial = this.DittaCg18.GetHashCode() ^ (this.CodMarca == null ? 0 : this.CodMarca.GetHashCode());
			var comparable = this as ICanExtendEntityEquals<MarcaMG>;
			if (comparable == null) return partial;
			return partial ^ comparable.ExtendGetHashCode();
		}

		public static bool operator ==(MarcaMG obj, MarcaMG other)
		{
			return (object)obj == null ? (object)other == null : obj.Equals(other);
		}

		public static bool operator !=(MarcaMG obj, MarcaMG other)
		{
			return !(obj == other);
		}
		#endregion

		#region IEntityWithKey Interface
		public override IEntityKey CreateKey()
		{
			return new MarcaMGKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new MarcaMGKey((MarcaMG)currentEntity);
		}
		#endregion

		#region Informations
		public static class Informations
		{
			public const string EntityName = "MarcaMG";
			public const string EntitySetName = "MarcaMGSet";

			public const string DittaCg18 = "DittaCg18";
			public const string CodMarca = "CodMarca";
			public const string Descrmarca = "Descrmarca";
			public const string IdmediaCg99 = "IdmediaCg99";
			public const string Idprov = "Idprov";
		}
		#endregion

		[DataContract(IsReference=true)]
		public class MarcaMGKey : BaseKey
		{
			public MarcaMGKey() : base()
			{
			}

			public MarcaMGKey(MarcaMG currentEntity) : base(currentEntity)
			{
			}

			[DataMember]
			public System.Decimal DittaCg18
			{
				get
				{
					if (this.EntityOwner != null)
						return ((MarcaMG)this.EntityOwner).DittaCg18;
					return _dittaCg18;
				}
				set
				{
					this._dittaCg18 = value;
					if (this.EntityOwner != null)
						((MarcaMG)this.EntityOwner).DittaCg18 = value;
				}
			}
			private System.Decimal _dittaCg18;

			[DataMember]
			public System.String CodMarca
			{
				get
				{
					if (this.EntityOwner != null)
						return ((MarcaMG)this.EntityOwner).CodMarca;
					return _codMarca;
				}
				set
				{
					this._codMarca = value;
					if (this.EntityOwner != null)
						((MarcaMG)this.EntityOwner).CodMarca = value;
				}
			}
			private System.String _codMarca;
		}
	}
}
