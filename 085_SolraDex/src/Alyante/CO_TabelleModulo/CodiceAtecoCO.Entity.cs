namespace SolraDex.Alyante.CO_TabelleModulo
{
	using System;
	using System.Runtime.Serialization;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;

	/// <summary>
	/// An ATECO activity code (CG6A); the company and the activity registry point at it through its Codice.
	/// </summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(CodiceAtecoCO_Validations))]
	public class CodiceAtecoCO : BaseEntity, IEntityWithTypedKey<CodiceAtecoCO.CodiceAtecoCOKey>
	{
		static CodiceAtecoCO()
		{
			// Makes the attributes of the validations class visible to TypeDescriptor-based validation.
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(CodiceAtecoCO), typeof(CodiceAtecoCO_Validations)), typeof(CodiceAtecoCO));
		}

		public CodiceAtecoCO()
		{
		}

		#region Properties
		[DataMember]
		[Mandatory()]
		[MaxTextLength(8)]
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
		[MaxTextLength(255)]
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

		private System.String _codice;
		private System.String _descr;

		public new CodiceAtecoCO.CodiceAtecoCOKey CurrentKey
		{
			get { return (CodiceAtecoCO.CodiceAtecoCOKey)((IEntityWithKey)this).CurrentKey; }
		}

		#endregion

		#region Equals & GetHashCode & operators
		public override bool Equals(object obj)
		{
			if(!base.Equals(obj)) return false;
			var other = (CodiceAtecoCO)obj;
			if (!object.Equals(this.Codice, other.Codice)) return false;
			if(!this.CustomEqualityEvaluationForAddedItems(other)) return false;
			var comparable = this as ICanExtendEntityEquals<CodiceAtecoCO>;
			if (comparable == null) return true;
			return comparable.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			int partial = (this.Codice == null ? 0 : this.Codice.GetHashCode());
			var comparable = this as ICanExtendEntityEquals<CodiceAtecoCO>;
			if (comparable == null) return partial;
			return partial ^ comparable.ExtendGetHashCode();
		}

		public static bool operator ==(CodiceAtecoCO obj, CodiceAtecoCO other)
		{
			return (object)obj == null ? (object)other == null : obj.Equals(other);
		}

		public static bool operator !=(CodiceAtecoCO obj, CodiceAtecoCO other)
		{
			return !(obj == other);
		}
		#endregion

		#region IEntityWithKey Interface
		public override IEntityKey CreateKey()
		{
			return new CodiceAtecoCOKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new CodiceAtecoCOKey((CodiceAtecoCO)currentEntity);
		}
		#endregion

		#region Informations
		public static class Informations
		{
			public const string EntityName = "CodiceAtecoCO";
			public const string EntitySetName = "CodiceAtecoCOSet";

			public const string Codice = "Codice";
			public const string Descr = "Descr";
		}
		#endregion

		#region Database Table and Columns Informations
		public static class DatabaseInformations
		{
			public const string TableName = "CG6A_CODATECO";

			public const string Codice = "CG6A_CODICE";
			public const string Descr = "CG6A_DESCR";
		}
		#endregion

		[DataContract(IsReference=true)]
		public class CodiceAtecoCOKey : BaseKey
		{
			public CodiceAtecoCOKey() : base()
			{
			}

			public CodiceAtecoCOKey(CodiceAtecoCO currentEntity) : base(currentEntity)
			{
			}

			[DataMember]
			public System.String Codice
			{
				get
				{
					if (this.EntityOwner != null)
						return ((CodiceAtecoCO)this.EntityOwner).Codice;
					return _codice;
				}
				set
				{
					this._codice = value;
					if (this.EntityOwner != null)
						((CodiceAtecoCO)this.EntityOwner).Codice = value;
				}
			}
			private System.String _codice;

		}
	}
}
