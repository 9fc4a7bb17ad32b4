namespace SolraDex.Alyante.CO_TabelleModulo
{
	using System;
	using System.Runtime.Serialization;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;

	/// <summary>
	/// A type of an address (TipoIndirizzoCO: 1 site, 2 residence, 3 correspondence, 4 legal, 5 foreign
	/// residence); an address holds one per role it plays, and the registry finds its typed addresses
	/// through them.
	/// </summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(TipologiaIndirizzoCO_Validations))]
	public class TipologiaIndirizzoCO : BaseEntity, IEntityWithTypedKey<TipologiaIndirizzoCO.TipologiaIndirizzoCOKey>
	{
		static TipologiaIndirizzoCO()
		{
			// Makes the attributes of the validations class visible to TypeDescriptor-based validation.
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(TipologiaIndirizzoCO), typeof(TipologiaIndirizzoCO_Validations)), typeof(TipologiaIndirizzoCO));
		}

		public TipologiaIndirizzoCO()
		{
		}

		#region Properties
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(10, 0)]
		public System.Int32 IdCg1j
		{
			get
			{
				// An attached record takes this value from its parent.
				if (Parent != null)
					return (System.Int32)Parent.GetPropertyValue("Id");
				return _idCg1j;
			}
			set
			{
				if(!object.Equals(value, _idCg1j) && Parent == null)
				{
					OnPropertyChanging("IdCg1j");
					_idCg1j = value;
					OnPropertyChanged("IdCg1j");
				}
				else
					_idCg1j = value;
			}
		}

		[DataMember]
		[Mandatory()]
		public System.Int32 Tipo
		{
			get { return _tipo; }
			set
			{
				if(!object.Equals(value, _tipo))
				{
					OnPropertyChanging("Tipo");
					_tipo = value;
					OnPropertyChanged("Tipo");
				}
			}
		}

		private System.Int32 _idCg1j;
		private System.Int32 _tipo;

		public new TipologiaIndirizzoCO.TipologiaIndirizzoCOKey CurrentKey
		{
			get { return (TipologiaIndirizzoCO.TipologiaIndirizzoCOKey)((IEntityWithKey)this).CurrentKey; }
		}

		[DataMember]
		public IndirizzoCO Parent
		{
			get { return ((IEntity)this).ParentEntity as IndirizzoCO; }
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
			var other = (TipologiaIndirizzoCO)obj;
			if (!object.Equals(this.IdCg1j, other.IdCg1j)) return false;
			if (!object.Equals(this.Tipo, other.Tipo)) return false;
			if(!this.CustomEqualityEvaluationForAddedItems(other)) return false;
			var comparable = this as ICanExtendEntityEquals<TipologiaIndirizzoCO>;
			if (comparable == null) return true;
			return comparable.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			int partial = this.IdCg1j.GetHashCode() ^ this.Tipo.GetHashCode();
			var comparable = this as ICanExtendEntityEquals<TipologiaIndirizzoCO>;
			if (comparable == null) return partial;
			return partial ^ comparable.ExtendGetHashCode();
		}

		public static bool operator ==(TipologiaIndirizzoCO obj, TipologiaIndirizzoCO other)
		{
			return (object)obj == null ? (object)other == null : obj.Equals(other);
		}

		public static bool operator !=(TipologiaIndirizzoCO obj, TipologiaIndirizzoCO other)
		{
			return !(obj == other);
		}
		#endregion

		#region IEntityWithKey Interface
		public override IEntityKey CreateKey()
		{
			return new TipologiaIndirizzoCOKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new TipologiaIndirizzoCOKey((TipologiaIndirizzoCO)currentEntity);
		}
		#endregion

		#region Informations
		public static class Informations
		{
			public const string EntityName = "TipologiaIndirizzoCO";
			public const string EntitySetName = "TipologiaIndirizzoCOSet";

			public const string IdCg1j = "IdCg1j";
			public const string Tipo = "Tipo";
			public const string Parent = "Parent";
		}
		#endregion

		#region Database Table and Columns Informations
		public static class DatabaseInformations
		{
			public const string TableName = "CG1K_TIPOLOGIEIND";

			public const string IdCg1j = "CG1K_ID_CG1J";
			public const string Tipo = "CG1K_TIPO";
		}
		#endregion

		[DataContract(IsReference=true)]
		public class TipologiaIndirizzoCOKey : BaseKey
		{
			public TipologiaIndirizzoCOKey() : base()
			{
			}

			public TipologiaIndirizzoCOKey(TipologiaIndirizzoCO currentEntity) : base(currentEntity)
			{
			}

			[DataMember]
			public System.Int32 IdCg1j
			{
				get
				{
					if (this.EntityOwner != null)
						return ((TipologiaIndirizzoCO)this.EntityOwner).IdCg1j;
					return _idCg1j;
				}
				set
				{
					this._idCg1j = value;
					if (this.EntityOwner != null)
						((TipologiaIndirizzoCO)this.EntityOwner).IdCg1j = value;
				}
			}
			private System.Int32 _idCg1j;

			[DataMember]
			public System.Int32 Tipo
			{
				get
				{
					if (this.EntityOwner != null)
						return ((TipologiaIndirizzoCO)this.EntityOwner).Tipo;
					return _tipo;
				}
				set
				{
					this._tipo = value;
					if (this.EntityOwner != null)
						((TipologiaIndirizzoCO)this.EntityOwner).Tipo = value;
				}
			}
			private System.Int32 _tipo;

		}
	}
}
