namespace SolraDex.Alyante.CO_TabelleModulo
{
	using System;
	using System.Runtime.Serialization;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;

	/// <summary>
	/// A bank of the bank registry, stored in CG12_BANCHE under its ABI code; the branches (AgenziaCO)
	/// point at it through CodiceBanca.
	/// </summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(BancaCO_Validations))]
	public class BancaCO : BaseEntity, IEntityWithTypedKey<BancaCO.BancaCOKey>
	{
		static BancaCO()
		{
			// Makes the attributes of the validations class visible to TypeDescriptor-based validation.
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(BancaCO), typeof(BancaCO_Validations)), typeof(BancaCO));
		}

		public BancaCO()
		{
		}

		#region Properties
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(5, 0)]
		public System.Decimal CodiceBanca
		{
			get { return _codiceBanca; }
			set
			{
				if(!object.Equals(value, _codiceBanca))
				{
					OnPropertyChanging("CodiceBanca");
					_codiceBanca = value;
					OnPropertyChanged("CodiceBanca");
				}
			}
		}

		[DataMember]
		[MaxTextLength(80)]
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

		private System.Decimal _codiceBanca;
		private System.String _descr;

		public new BancaCO.BancaCOKey CurrentKey
		{
			get { return (BancaCO.BancaCOKey)((IEntityWithKey)this).CurrentKey; }
		}

		#endregion

		#region Equals & GetHashCode & operators
		public override bool Equals(object obj)
		{
			if(!base.Equals(obj)) return false;
			var other = (BancaCO)obj;
			if (!object.Equals(this.CodiceBanca, other.CodiceBanca)) return false;
			if(!this.CustomEqualityEvaluationForAddedItems(other)) return false;
			var comparable = this as ICanExtendEntityEquals<BancaCO>;
			if (comparable == null) return true;
			return comparable.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			int partial = this.CodiceBanca.GetHashCode();
			var comparable = this as ICanExtendEntityEquals<BancaCO>;
			if (comparable == null) return partial;
			return partial ^ comparable.ExtendGetHashCode();
		}

		public static bool operator ==(BancaCO obj, BancaCO other)
		{
			return (object)obj == null ? (object)other == null : obj.Equals(other);
		}

		public static bool operator !=(BancaCO obj, BancaCO other)
		{
			return !(obj == other);
		}
		#endregion

		#region IEntityWithKey Interface
		public override IEntityKey CreateKey()
		{
			return new BancaCOKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new BancaCOKey((BancaCO)currentEntity);
		}
		#endregion

		#region Informations
		public static class Informations
		{
			public const string EntityName = "BancaCO";
			public const string EntitySetName = "BancaCOSet";

			public const string CodiceBanca = "CodiceBanca";
			public const string Descr = "Descr";
		}
		#endregion

		#region Database Table and Columns Informations
		public static class DatabaseInformations
		{
			public const string TableName = "CG12_BANCHE";

			public const string CodiceBanca = "CG12_BANCA";
			public const string Descr = "CG12_DESCR";
		}
		#endregion

		[DataContract(IsReference=true)]
		public class BancaCOKey : BaseKey
		{
			public BancaCOKey() : base()
			{
			}

			public BancaCOKey(BancaCO currentEntity) : base(currentEntity)
			{
			}

			[DataMember]
			public System.Decimal CodiceBanca
			{
				get
				{
					if (this.EntityOwner != null)
						return ((BancaCO)this.EntityOwner).CodiceBanca;
					return _codiceBanca;
				}
				set
				{
					this._codiceBanca = value;
					if (this.EntityOwner != null)
						((BancaCO)this.EntityOwner).CodiceBanca = value;
				}
			}
			private System.Decimal _codiceBanca;

		}
	}
}
