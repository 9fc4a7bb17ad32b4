namespace SolraDex.Alyante.CO_Extendibility
{
	using System;
	using System.Runtime.Serialization;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;

	/// <summary>
	/// The description of an extended attribute in one language, stored in CO5C_ANAGATTRIBUTOLNG; while
	/// attached it takes the attribute id of its parent.
	/// </summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(AttributiEstesiAnagLinguaCO_Validations))]
	public class AttributiEstesiAnagLinguaCO : BaseEntity, IEntityWithTypedKey<AttributiEstesiAnagLinguaCO.AttributiEstesiAnagLinguaCOKey>
	{
		static AttributiEstesiAnagLinguaCO()
		{
			// Makes the attributes of the validations class visible to TypeDescriptor-based validation.
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(AttributiEstesiAnagLinguaCO), typeof(AttributiEstesiAnagLinguaCO_Validations)), typeof(AttributiEstesiAnagLinguaCO));
		}

		public AttributiEstesiAnagLinguaCO()
		{
		}

		#region Properties
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(10, 0)]
		public System.Int32 IdattributoCo5b
		{
			get
			{
				// An attached record takes this value from its parent.
				if (Parent != null)
					return (System.Int32)Parent.GetPropertyValue("Idattributo");
				return _idattributoCo5b;
			}
			set
			{
				if(!object.Equals(value, _idattributoCo5b) && Parent == null)
				{
					OnPropertyChanging("IdattributoCo5b");
					_idattributoCo5b = value;
					OnPropertyChanged("IdattributoCo5b");
				}
				else
					_idattributoCo5b = value;
			}
		}

		[DataMember]
		[Mandatory()]
		[MaxTextLength(3)]
		public System.String CodLinguaMg52
		{
			get { return _codLinguaMg52; }
			set
			{
				if(!object.Equals(value, _codLinguaMg52))
				{
					OnPropertyChanging("CodLinguaMg52");
					_codLinguaMg52 = value;
					OnPropertyChanged("CodLinguaMg52");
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

		private System.Int32 _idattributoCo5b;
		private System.String _codLinguaMg52;
		private System.String _descr;

		public new AttributiEstesiAnagLinguaCO.AttributiEstesiAnagLinguaCOKey CurrentKey
		{
			get { return (AttributiEstesiAnagLinguaCO.AttributiEstesiAnagLinguaCOKey)((IEntityWithKey)this).CurrentKey; }
		}

		[DataMember]
		public AttributiEstesiAnagCO Parent
		{
			get { return ((IEntity)this).ParentEntity as AttributiEstesiAnagCO; }
			internal set
			{
				if(!object.Equals(value, ((IEntity)this).ParentEntity))
				{
					OnPropertyChanging("Parent");
					((IEntity)this).ParentEntity = value;
					OnPropertyChanged("Parent");
				}
			}
		}
		#endregion

		#region Equals & GetHashCode & operators
		public override bool Equals(object obj)
		{
			if(!base.Equals(obj)) return false;
			var other = (AttributiEstesiAnagLinguaCO)obj;
			if (!object.Equals(this.IdattributoCo5b, other.IdattributoCo5b)) return false;
			if (!object.Equals(this.CodLinguaMg52, other.CodLinguaMg52)) return false;
			if(!this.CustomEqualityEvaluationForAddedItems(other)) return false;
			var comparable = this as ICanExtendEntityEquals<AttributiEstesiAnagLinguaCO>;
			if (comparable == null) return true;
			return comparable.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			int partial = this.IdattributoCo5b.GetHashCode() ^ (this.CodLinguaMg52 == null ? 0 : this.CodLinguaMg52.GetHashCode());
			var comparable = this as ICanExtendEntityEquals<AttributiEstesiAnagLinguaCO>;
			if (comparable == null) return partial;
			return partial ^ comparable.ExtendGetHashCode();
		}

		public static bool operator ==(AttributiEstesiAnagLinguaCO obj, AttributiEstesiAnagLinguaCO other)
		{
			return (object)obj == null ? (object)other == null : obj.Equals(other);
		}

		public static bool operator !=(AttributiEstesiAnagLinguaCO obj, AttributiEstesiAnagLinguaCO other)
		{
			return !(obj == other);
		}
		#endregion

		#region IEntityWithKey Interface
		public override IEntityKey CreateKey()
		{
			return new AttributiEstesiAnagLinguaCOKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new AttributiEstesiAnagLinguaCOKey((AttributiEstesiAnagLinguaCO)currentEntity);
		}
		#endregion

		#region Informations
		public static class Informations
		{
			public const string EntityName = "AttributiEstesiAnagLinguaCO";
			public const string EntitySetName = "AttributiEstesiAnagLinguaCOSet";

			public const string IdattributoCo5b = "IdattributoCo5b";
			public const string CodLinguaMg52 = "CodLinguaMg52";
			public const string Descr = "Descr";
			public const string Parent = "Parent";
		}
		#endregion

		#region Database Table and Columns Informations
		public static class DatabaseInformations
		{
			public const string TableName = "CO5C_ANAGATTRIBUTOLNG";

			public const string IdattributoCo5b = "CO5C_IDATTRIBUTO_CO5B";
			public const string CodLinguaMg52 = "CO5C_CODLINGUA_MG52";
			public const string Descr = "CO5C_DESCR";
		}
		#endregion

		[DataContract(IsReference=true)]
		public class AttributiEstesiAnagLinguaCOKey : BaseKey
		{
			public AttributiEstesiAnagLinguaCOKey() : base()
			{
			}

			public AttributiEstesiAnagLinguaCOKey(AttributiEstesiAnagLinguaCO currentEntity) : base(currentEntity)
			{
			}

			[DataMember]
			public System.Int32 IdattributoCo5b
			{
				get
				{
					if (this.EntityOwner != null)
						return ((AttributiEstesiAnagLinguaCO)this.EntityOwner).IdattributoCo5b;
					return _idattributoCo5b;
				}
				set
				{
					this._idattributoCo5b = value;
					if (this.EntityOwner != null)
						((AttributiEstesiAnagLinguaCO)this.EntityOwner).IdattributoCo5b = value;
				}
			}
			private System.Int32 _idattributoCo5b;

			[DataMember]
			public System.String CodLinguaMg52
			{
				get
				{
					if (this.EntityOwner != null)
						return ((AttributiEstesiAnagLinguaCO)this.EntityOwner).CodLinguaMg52;
					return _codLinguaMg52;
				}
				set
				{
					this._codLinguaMg52 = value;
					if (this.EntityOwner != null)
						((AttributiEstesiAnagLinguaCO)this.EntityOwner).CodLinguaMg52 = value;
				}
			}
			private System.String _codLinguaMg52;

		}
	}
}
