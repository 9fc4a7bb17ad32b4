namespace SolraDex.Alyante.CO_Extendibility
{
	using System;
	using System.Runtime.Serialization;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;

	/// <summary>
	/// A group of extended attributes, stored in CO5G_GRUPPIATTR; each attribute of CO5B_ANAGATTRIBUTI
	/// names its group.
	/// </summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(AttributiEstesiGruppiCO_Validations))]
	public class AttributiEstesiGruppiCO : BaseEntity, IEntityWithTypedKey<AttributiEstesiGruppiCO.AttributiEstesiGruppiCOKey>
	{
		static AttributiEstesiGruppiCO()
		{
			// Makes the attributes of the validations class visible to TypeDescriptor-based validation.
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(AttributiEstesiGruppiCO), typeof(AttributiEstesiGruppiCO_Validations)), typeof(AttributiEstesiGruppiCO));
		}

		public AttributiEstesiGruppiCO()
		{
		}

		#region Properties
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(10, 0)]
		public System.Int32 Idgruppo
		{
			get { return _idgruppo; }
			set
			{
				if(!object.Equals(value, _idgruppo))
				{
					OnPropertyChanging("Idgruppo");
					_idgruppo = value;
					OnPropertyChanged("Idgruppo");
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

		private System.Int32 _idgruppo;
		private System.String _descr;

		public new AttributiEstesiGruppiCO.AttributiEstesiGruppiCOKey CurrentKey
		{
			get { return (AttributiEstesiGruppiCO.AttributiEstesiGruppiCOKey)((IEntityWithKey)this).CurrentKey; }
		}

		#endregion

		#region Equals & GetHashCode & operators
		public override bool Equals(object obj)
		{
			if(!base.Equals(obj)) return false;
			var other = (AttributiEstesiGruppiCO)obj;
			if (!object.Equals(this.Idgruppo, other.Idgruppo)) return false;
			if(!this.CustomEqualityEvaluationForAddedItems(other)) return false;
			var comparable = this as ICanExtendEntityEquals<AttributiEstesiGruppiCO>;
			if (comparable == null) return true;
			return comparable.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			int partial = this.Idgruppo.GetHashCode();
			var comparable = this as ICanExtendEntityEquals<AttributiEstesiGruppiCO>;
			if (comparable == null) return partial;
			return partial ^ comparable.ExtendGetHashCode();
		}

		public static bool operator ==(AttributiEstesiGruppiCO obj, AttributiEstesiGruppiCO other)
		{
			return (object)obj == null ? (object)other == null : obj.Equals(other);
		}

		public static bool operator !=(AttributiEstesiGruppiCO obj, AttributiEstesiGruppiCO other)
		{
			return !(obj == other);
		}
		#endregion

		#region IEntityWithKey Interface
		public override IEntityKey CreateKey()
		{
			return new AttributiEstesiGruppiCOKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new AttributiEstesiGruppiCOKey((AttributiEstesiGruppiCO)currentEntity);
		}
		#endregion

		#region Informations
		public static class Informations
		{
			public const string EntityName = "AttributiEstesiGruppiCO";
			public const string EntitySetName = "AttributiEstesiGruppiCOSet";

			public const string Idgruppo = "Idgruppo";
			public const string Descr = "Descr";
		}
		#endregion

		#region Database Table and Columns Informations
		public static class DatabaseInformations
		{
			public const string TableName = "CO5G_GRUPPIATTR";

			public const string Idgruppo = "CO5G_IDGRUPPO";
			public const string Descr = "CO5G_DESCR";
		}
		#endregion

		[DataContract(IsReference=true)]
		public class AttributiEstesiGruppiCOKey : BaseKey
		{
			public AttributiEstesiGruppiCOKey() : base()
			{
			}

			public AttributiEstesiGruppiCOKey(AttributiEstesiGruppiCO currentEntity) : base(currentEntity)
			{
			}

			[DataMember]
			public System.Int32 Idgruppo
			{
				get
				{
					if (this.EntityOwner != null)
						return ((AttributiEstesiGruppiCO)this.EntityOwner).Idgruppo;
					return _idgruppo;
				}
				set
				{
					this._idgruppo = value;
					if (this.EntityOwner != null)
						((AttributiEstesiGruppiCO)this.EntityOwner).Idgruppo = value;
				}
			}
			private System.Int32 _idgruppo;

		}
	}
}
