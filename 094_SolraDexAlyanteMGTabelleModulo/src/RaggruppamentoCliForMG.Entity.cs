namespace SolraDex.Alyante.MG_TabelleModulo
{
	using System;
	using System.Collections.Generic;
	using System.Runtime.Serialization;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;

	/// <summary>
	/// A grouping of customers and suppliers. A code table of the company.
	/// </summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(RaggruppamentoCliForMG_Validations))]
	public class RaggruppamentoCliForMG : BaseEntity, IEntityWithTypedKey<RaggruppamentoCliForMG.RaggruppamentoCliForMGKey>
	{
		static RaggruppamentoCliForMG()
		{
			// Makes the attributes of the validations class visible to TypeDescriptor-based validation.
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(RaggruppamentoCliForMG), typeof(RaggruppamentoCliForMG_Validations)), typeof(RaggruppamentoCliForMG));
		}

		public RaggruppamentoCliForMG()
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

		public new RaggruppamentoCliForMG.RaggruppamentoCliForMGKey CurrentKey
		{
			get { return (RaggruppamentoCliForMG.RaggruppamentoCliForMGKey)((IEntityWithKey)this).CurrentKey; }
		}
		#endregion

		#region Equals & GetHashCode & operators
		public override bool Equals(object obj)
		{
			if(!base.Equals(obj)) return false;
			var other = (RaggruppamentoCliForMG)obj;
			if (!object.Equals(this.DittaCg18, other.DittaCg18)) return false;
			if (!object.Equals(this.Codice, other.Codice)) return false;
			if(!this.CustomEqualityEvaluationForAddedItems(other)) return false;
			var comparable = this as ICanExtendEntityEquals<RaggruppamentoCliForMG>;
			if (comparable == null) return true;
			return comparable.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			int partial = this.DittaCg18.GetHashCode() ^ (this.Codice == null ? 0 : this.Codice.GetHashCode());
			var comparable = this as ICanExtendEntityEquals<RaggruppamentoCliForMG>;
			if (comparable == null) return partial;
			return partial ^ comparable.ExtendGetHashCode();
		}

		public static bool operator ==(RaggruppamentoCliForMG obj, RaggruppamentoCliForMG other)
		{
			return (object)obj == null ? (object)other == null : obj.Equals(other);
		}

		public static bool operator !=(RaggruppamentoCliForMG obj, RaggruppamentoCliForMG other)
		{
			return !(obj == other);
		}
		#endregion

		#region IEntityWithKey Interface
		public override IEntityKey CreateKey()
		{
			return new RaggruppamentoCliForMGKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new RaggruppamentoCliForMGKey((RaggruppamentoCliForMG)currentEntity);
		}
		#endregion

		#region Informations
		public static class Informations
		{
			public const string EntityName = "RaggruppamentoCliForMG";
			public const string EntitySetName = "RaggruppamentoCliForMGSet";

			public const string DittaCg18 = "DittaCg18";
			public const string Codice = "Codice";
		}
		#endregion

		[DataContract(IsReference=true)]
		public class RaggruppamentoCliForMGKey : BaseKey
		{
			public RaggruppamentoCliForMGKey() : base()
			{
			}

			public RaggruppamentoCliForMGKey(RaggruppamentoCliForMG currentEntity) : base(currentEntity)
			{
			}

			[DataMember]
			public System.Decimal DittaCg18
			{
				get
				{
					if (this.EntityOwner != null)
						return ((RaggruppamentoCliForMG)this.EntityOwner).DittaCg18;
					return _dittaCg18;
				}
				set
				{
					this._dittaCg18 = value;
					if (this.EntityOwner != null)
						((RaggruppamentoCliForMG)this.EntityOwner).DittaCg18 = value;
				}
			}
			private System.Decimal _dittaCg18;

			[DataMember]
			public System.String Codice
			{
				get
				{
					if (this.EntityOwner != null)
						return ((RaggruppamentoCliForMG)this.EntityOwner).Codice;
					return _codice;
				}
				set
				{
					this._codice = value;
					if (this.EntityOwner != null)
						((RaggruppamentoCliForMG)this.EntityOwner).Codice = value;
				}
			}
			private System.String _codice;
		}
	}
}
