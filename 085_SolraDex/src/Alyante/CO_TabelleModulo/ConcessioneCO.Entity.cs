namespace SolraDex.Alyante.CO_TabelleModulo
{
	using System;
	using System.Runtime.Serialization;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;

	/// <summary>
	/// A tax-collection office (concessione, CG03), identified by its number; the company points at it
	/// through CodiceCg03.
	/// </summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(ConcessioneCO_Validations))]
	public class ConcessioneCO : BaseEntity, IEntityWithTypedKey<ConcessioneCO.ConcessioneCOKey>
	{
		static ConcessioneCO()
		{
			// Makes the attributes of the validations class visible to TypeDescriptor-based validation.
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(ConcessioneCO), typeof(ConcessioneCO_Validations)), typeof(ConcessioneCO));
		}

		public ConcessioneCO()
		{
		}

		#region Properties
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(3, 0)]
		public System.Decimal Codice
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

		private System.Decimal _codice;
		private System.String _descr;

		public new ConcessioneCO.ConcessioneCOKey CurrentKey
		{
			get { return (ConcessioneCO.ConcessioneCOKey)((IEntityWithKey)this).CurrentKey; }
		}

		#endregion

		#region Equals & GetHashCode & operators
		public override bool Equals(object obj)
		{
			if(!base.Equals(obj)) return false;
			var other = (ConcessioneCO)obj;
			if (!object.Equals(this.Codice, other.Codice)) return false;
			if(!this.CustomEqualityEvaluationForAddedItems(other)) return false;
			var comparable = this as ICanExtendEntityEquals<ConcessioneCO>;
			if (comparable == null) return true;
			return comparable.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			int partial = this.Codice.GetHashCode();
			var comparable = this as ICanExtendEntityEquals<ConcessioneCO>;
			if (comparable == null) return partial;
			return partial ^ comparable.ExtendGetHashCode();
		}

		public static bool operator ==(ConcessioneCO obj, ConcessioneCO other)
		{
			return (object)obj == null ? (object)other == null : obj.Equals(other);
		}

		public static bool operator !=(ConcessioneCO obj, ConcessioneCO other)
		{
			return !(obj == other);
		}
		#endregion

		#region IEntityWithKey Interface
		public override IEntityKey CreateKey()
		{
			return new ConcessioneCOKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new ConcessioneCOKey((ConcessioneCO)currentEntity);
		}
		#endregion

		#region Informations
		public static class Informations
		{
			public const string EntityName = "ConcessioneCO";
			public const string EntitySetName = "ConcessioneCOSet";

			public const string Codice = "Codice";
			public const string Descr = "Descr";
		}
		#endregion

		#region Database Table and Columns Informations
		public static class DatabaseInformations
		{
			public const string TableName = "CG03_CONCESSIONI";

			public const string Codice = "CG03_CODICE";
			public const string Descr = "CG03_DESCR";
		}
		#endregion

		[DataContract(IsReference=true)]
		public class ConcessioneCOKey : BaseKey
		{
			public ConcessioneCOKey() : base()
			{
			}

			public ConcessioneCOKey(ConcessioneCO currentEntity) : base(currentEntity)
			{
			}

			[DataMember]
			public System.Decimal Codice
			{
				get
				{
					if (this.EntityOwner != null)
						return ((ConcessioneCO)this.EntityOwner).Codice;
					return _codice;
				}
				set
				{
					this._codice = value;
					if (this.EntityOwner != null)
						((ConcessioneCO)this.EntityOwner).Codice = value;
				}
			}
			private System.Decimal _codice;

		}
	}
}
