namespace SolraDex.Alyante.MG_TabelleModulo
{
	using System;
	using System.Collections.Generic;
	using System.Runtime.Serialization;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;

	/// <summary>
	/// An expense exclusion. A code table of the company.
	/// </summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(EsclusioneSpesaMG_Validations))]
	public class EsclusioneSpesaMG : BaseEntity, IEntityWithTypedKey<EsclusioneSpesaMG.EsclusioneSpesaMGKey>
	{
		static EsclusioneSpesaMG()
		{
			// Makes the attributes of the validations class visible to TypeDescriptor-based validation.
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(EsclusioneSpesaMG), typeof(EsclusioneSpesaMG_Validations)), typeof(EsclusioneSpesaMG));
		}

		public EsclusioneSpesaMG()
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

		private System.Decimal _dittaCg18;
		private System.String _codice;

		public new EsclusioneSpesaMG.EsclusioneSpesaMGKey CurrentKey
		{
			get { return (EsclusioneSpesaMG.EsclusioneSpesaMGKey)((IEntityWithKey)this).CurrentKey; }
		}
		#endregion

		#region Equals & GetHashCode & operators
		public override bool Equals(object obj)
		{
			if(!base.Equals(obj)) return false;
			var other = (EsclusioneSpesaMG)obj;
			if (!object.Equals(this.DittaCg18, other.DittaCg18)) return false;
			if (!object.Equals(this.Codice, other.Codice)) return false;
			if(!this.CustomEqualityEvaluationForAddedItems(other)) return false;
			var comparable = this as ICanExtendEntityEquals<EsclusioneSpesaMG>;
			if (comparable == null) return true;
			return comparable.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			int partial = this.DittaCg18.GetHashCode() ^ (this.Codice == null ? 0 : this.Codice.GetHashCode());
			var comparable = this as ICanExtendEntityEquals<EsclusioneSpesaMG>;
			if (comparable == null) return partial;
			return partial ^ comparable.ExtendGetHashCode();
		}

		public static bool operator ==(EsclusioneSpesaMG obj, EsclusioneSpesaMG other)
		{
			return (object)obj == null ? (object)other == null : obj.Equals(other);
		}

		public static bool operator !=(EsclusioneSpesaMG obj, EsclusioneSpesaMG other)
		{
			return !(obj == other);
		}
		#endregion

		#region IEntityWithKey Interface
		public override IEntityKey CreateKey()
		{
			return new EsclusioneSpesaMGKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new EsclusioneSpesaMGKey((EsclusioneSpesaMG)currentEntity);
		}
		#endregion

		#region Informations
		public static class Informations
		{
			public const string EntityName = "EsclusioneSpesaMG";
			public const string EntitySetName = "EsclusioneSpesaMGSet";

			public const string DittaCg18 = "DittaCg18";
			public const string Codice = "Codice";
		}
		#endregion

		[DataContract(IsReference=true)]
		public class EsclusioneSpesaMGKey : BaseKey
		{
			public EsclusioneSpesaMGKey() : base()
			{
			}

			public EsclusioneSpesaMGKey(EsclusioneSpesaMG currentEntity) : base(currentEntity)
			{
			}

			[DataMember]
			public System.Decimal DittaCg18
			{
				get
				{
					if (this.EntityOwner != null)
						return ((EsclusioneSpesaMG)this.EntityOwner).DittaCg18;
					return _dittaCg18;
				}
				set
				{
					this._dittaCg18 = value;
					if (this.EntityOwner != null)
						((EsclusioneSpesaMG)this.EntityOwner).DittaCg18 = value;
				}
			}
			private System.Decimal _dittaCg18;

			[DataMember]
			public System.String Codice
			{
				get
				{
					if (this.EntityOwner != null)
						return ((EsclusioneSpesaMG)this.EntityOwner).Codice;
					return _codice;
				}
				set
				{
					this._codice = value;
					if (this.EntityOwner != null)
						((EsclusioneSpesaMG)this.EntityOwner).Codice = value;
				}
			}
			private System.String _codice;
		}
	}
}
