namespace SolraDex.Alyante.CO_TabelleModulo
{
	using System;
	using System.Runtime.Serialization;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;

	/// <summary>
	/// A municipality of the municipality table (CG01), identified by its code; the company and the
	/// registry point at it.
	/// </summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(ComuneCO_Validations))]
	public class ComuneCO : BaseEntity, IEntityWithTypedKey<ComuneCO.ComuneCOKey>
	{
		static ComuneCO()
		{
			// Makes the attributes of the validations class visible to TypeDescriptor-based validation.
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(ComuneCO), typeof(ComuneCO_Validations)), typeof(ComuneCO));
		}

		public ComuneCO()
		{
		}

		#region Properties
		[DataMember]
		[Mandatory()]
		[MaxTextLength(4)]
		[UpperCase()]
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

		[DataMember]
		[MaxTextLength(2)]
		[UpperCase()]
		public System.String Prov
		{
			get { return _prov; }
			set
			{
				if(!object.Equals(value, _prov))
				{
					OnPropertyChanging("Prov");
					_prov = value;
					OnPropertyChanged("Prov");
				}
			}
		}

		private System.String _codice;
		private System.String _descr;
		private System.String _prov;

		public new ComuneCO.ComuneCOKey CurrentKey
		{
			get { return (ComuneCO.ComuneCOKey)((IEntityWithKey)this).CurrentKey; }
		}

		#endregion

		#region Equals & GetHashCode & operators
		public override bool Equals(object obj)
		{
			if(!base.Equals(obj)) return false;
			var other = (ComuneCO)obj;
			if (!object.Equals(this.Codice, other.Codice)) return false;
			if(!this.CustomEqualityEvaluationForAddedItems(other)) return false;
			var comparable = this as ICanExtendEntityEquals<ComuneCO>;
			if (comparable == null) return true;
			return comparable.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			int partial = (this.Codice == null ? 0 : this.Codice.GetHashCode());
			var comparable = this as ICanExtendEntityEquals<ComuneCO>;
			if (comparable == null) return partial;
			return partial ^ comparable.ExtendGetHashCode();
		}

		public static bool operator ==(ComuneCO obj, ComuneCO other)
		{
			return (object)obj == null ? (object)other == null : obj.Equals(other);
		}

		public static bool operator !=(ComuneCO obj, ComuneCO other)
		{
			return !(obj == other);
		}
		#endregion

		#region IEntityWithKey Interface
		public override IEntityKey CreateKey()
		{
			return new ComuneCOKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new ComuneCOKey((ComuneCO)currentEntity);
		}
		#endregion

		#region Informations
		public static class Informations
		{
			public const string EntityName = "ComuneCO";
			public const string EntitySetName = "ComuneCOSet";

			public const string Codice = "Codice";
			public const string Descr = "Descr";
			public const string Prov = "Prov";
		}
		#endregion

		#region Database Table and Columns Informations
		public static class DatabaseInformations
		{
			public const string TableName = "CG01_COMUNI";

			public const string Codice = "CG01_CODICE";
			public const string Descr = "CG01_DESCR";
			public const string Prov = "CG01_PROV";
		}
		#endregion

		[DataContract(IsReference=true)]
		public class ComuneCOKey : BaseKey
		{
			public ComuneCOKey() : base()
			{
			}

			public ComuneCOKey(ComuneCO currentEntity) : base(currentEntity)
			{
			}

			[DataMember]
			public System.String Codice
			{
				get
				{
					if (this.EntityOwner != null)
						return ((ComuneCO)this.EntityOwner).Codice;
					return _codice;
				}
				set
				{
					this._codice = value;
					if (this.EntityOwner != null)
						((ComuneCO)this.EntityOwner).Codice = value;
				}
			}
			private System.String _codice;

		}
	}

	[DataContract]
	public class ComuneCOSet : EntityCollection<ComuneCO>
	{
		public ComuneCOSet() {}

		public ComuneCOSet(System.Collections.Generic.List<ComuneCO> list) : base(list) {}

		public ComuneCOSet(BaseEntity entity) : base((IEntity)entity) {}
	}

	public class ComuneCO_Validations
	{
	}
}
