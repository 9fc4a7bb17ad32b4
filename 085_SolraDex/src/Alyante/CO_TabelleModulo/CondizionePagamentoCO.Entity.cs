namespace SolraDex.Alyante.CO_TabelleModulo
{
	using System;
	using System.Runtime.Serialization;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;

	/// <summary>
	/// A payment condition (CG62), identified by its code CodPag; customer and supplier payment terms point
	/// at it.
	/// </summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(CondizionePagamentoCO_Validations))]
	public class CondizionePagamentoCO : BaseEntity, IEntityWithTypedKey<CondizionePagamentoCO.CondizionePagamentoCOKey>
	{
		static CondizionePagamentoCO()
		{
			// Makes the attributes of the validations class visible to TypeDescriptor-based validation.
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(CondizionePagamentoCO), typeof(CondizionePagamentoCO_Validations)), typeof(CondizionePagamentoCO));
		}

		public CondizionePagamentoCO()
		{
		}

		#region Properties
		[DataMember]
		[Mandatory()]
		[MaxTextLength(4)]
		[UpperCase()]
		public System.String CodPag
		{
			get { return _codPag; }
			set
			{
				if(!object.Equals(value, _codPag))
				{
					OnPropertyChanging("CodPag");
					_codPag = value;
					OnPropertyChanged("CodPag");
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

		private System.String _codPag;
		private System.String _descr;

		public new CondizionePagamentoCO.CondizionePagamentoCOKey CurrentKey
		{
			get { return (CondizionePagamentoCO.CondizionePagamentoCOKey)((IEntityWithKey)this).CurrentKey; }
		}

		#endregion

		#region Equals & GetHashCode & operators
		public override bool Equals(object obj)
		{
			if(!base.Equals(obj)) return false;
			var other = (CondizionePagamentoCO)obj;
			if (!object.Equals(this.CodPag, other.CodPag)) return false;
			if(!this.CustomEqualityEvaluationForAddedItems(other)) return false;
			var comparable = this as ICanExtendEntityEquals<CondizionePagamentoCO>;
			if (comparable == null) return true;
			return comparable.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			int partial = (this.CodPag == null ? 0 : this.CodPag.GetHashCode());
			var comparable = this as ICanExtendEntityEquals<CondizionePagamentoCO>;
			if (comparable == null) return partial;
			return partial ^ comparable.ExtendGetHashCode();
		}

		public static bool operator ==(CondizionePagamentoCO obj, CondizionePagamentoCO other)
		{
			return (object)obj == null ? (object)other == null : obj.Equals(other);
		}

		public static bool operator !=(CondizionePagamentoCO obj, CondizionePagamentoCO other)
		{
			return !(obj == other);
		}
		#endregion

		#region IEntityWithKey Interface
		public override IEntityKey CreateKey()
		{
			return new CondizionePagamentoCOKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new CondizionePagamentoCOKey((CondizionePagamentoCO)currentEntity);
		}
		#endregion

		#region Informations
		public static class Informations
		{
			public const string EntityName = "CondizionePagamentoCO";
			public const string EntitySetName = "CondizionePagamentoCOSet";

			public const string CodPag = "CodPag";
			public const string Descr = "Descr";
		}
		#endregion

		#region Database Table and Columns Informations
		public static class DatabaseInformations
		{
			public const string TableName = "CG62_CONDPAG";

			public const string CodPag = "CG62_CODPAG";
			public const string Descr = "CG62_DESCR";
		}
		#endregion

		[DataContract(IsReference=true)]
		public class CondizionePagamentoCOKey : BaseKey
		{
			public CondizionePagamentoCOKey() : base()
			{
			}

			public CondizionePagamentoCOKey(CondizionePagamentoCO currentEntity) : base(currentEntity)
			{
			}

			[DataMember]
			public System.String CodPag
			{
				get
				{
					if (this.EntityOwner != null)
						return ((CondizionePagamentoCO)this.EntityOwner).CodPag;
					return _codPag;
				}
				set
				{
					this._codPag = value;
					if (this.EntityOwner != null)
						((CondizionePagamentoCO)this.EntityOwner).CodPag = value;
				}
			}
			private System.String _codPag;

		}
	}
}
