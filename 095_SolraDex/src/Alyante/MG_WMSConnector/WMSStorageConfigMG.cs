using System;
using System.ComponentModel;
using System.Linq;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using System.ComponentModel.DataAnnotations;
using SolraDex.Alyante.MG_TabelleModulo;

namespace SolraDex.Alyante.MG_WMSConnector
{
	#region Entity WMSStorageConfigMG
	[MetadataType(typeof(WMSStorageConfigMG_Validations))]
	[DataContract(IsReference = true)]
	public class WMSStorageConfigMG : BaseEntity, IEntityWithTypedKey<WMSStorageConfigMG.WMSStorageConfigMGKey>
	{
		static WMSStorageConfigMG()
		{
			// Registers the validations class as a metadata provider, so TypeDescriptor-based
			// validation sees its attributes on this type. A static constructor runs this once,
			// before the type is first used.
			TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(WMSStorageConfigMG), typeof(WMSStorageConfigMG_Validations)), typeof(WMSStorageConfigMG));
		}

        #region Properties

        private string _codDepMg58;
        [Validations.Mandatory]
		[Validations.MaxTextLength(2)]
		[DataMember]
		internal string CodDepMg58 
		{ 
			get { return _codDepMg58; }
			private set 
			{
				// Notifications are raised only when the value actually differs, so assigning the
				// same value never marks the entity changed.
				if (!Object.Equals(value, _codDepMg58)) 
				{
					OnPropertyChanging("CodDepMg58");
					_codDepMg58 = value;
					OnPropertyChanged("CodDepMg58");
				}
			}
		}


        private decimal _dittaCg18;
        [Validations.Mandatory]
		[Validations.WellFormedNumber(5, 0)]
		[DataMember]
		internal decimal DittaCg18 
		{ 
			get { return _dittaCg18; }
			private set 
			{
				if (!Object.Equals(value, _dittaCg18)) 
				{
					OnPropertyChanging("DittaCg18");
					_dittaCg18 = value;
					OnPropertyChanged("DittaCg18");
				}
			}
		}

		
		private int _id;
		[Validations.WellFormedNumber(10, 0)]
		[Validations.Mandatory]
		[DataMember]
		public int Id 
		{ 
			get { return _id; }
			set 
			{
				if (! Object.Equals(value, _id)) 
				{
					OnPropertyChanging("Id");
					_id = value;
					OnPropertyChanged("Id");
				}
			}
		}

		private Byte[] _rowversion;
		[DataMember]
		public Byte[] Rowversion 
		{ 
			get { return _rowversion; }
			set 
			{
				// Byte arrays compare by reference here. A new array with the same contents still
				// raises change notifications.
				if (! Object.Equals(value, _rowversion)) 
				{
					OnPropertyChanging("Rowversion");
					_rowversion = value;
					OnPropertyChanged("Rowversion");
				}
			}
		}

        /// <summary>
        /// Gets the current key of the entity.
        /// </summary>
        public WMSStorageConfigMGKey CurrentKey
        {
            // Exposes the key through the explicit interface implementation, cast to the typed
            // key.
            get { return (WMSStorageConfigMGKey)((IEntityWithKey)this).CurrentKey; }
        }

        #endregion

        /// <summary>
        /// Container of informations about db mapping of the entity
        /// </summary>
        public static class DatabaseInformations
		{
			/// <summary>
			/// These names must match the database table and columns exactly.
			/// </summary>
			public const string TableName = "WM01_DEPOSITIWMS";
			
			/// <summary>
			/// Database mapping informations about CodDepMg58
			/// </summary>
			public const string CodDepMg58 = "WM01_CODDEP_MG58";
			
			/// <summary>
			/// Database mapping informations about DittaCg18
			/// </summary>
			public const string DittaCg18 = "WM01_DITTA_CG18";
			
			/// <summary>
			/// Database mapping informations about Id
			/// </summary>
			public const string Id = "WM01_ID";
			
			/// <summary>
			/// Database mapping informations about Rowversion
			/// </summary>
			public const string Rowversion = "WM01_ROWVERSION";
		}

		/// <summary>
		/// Container of informations about the entity
		/// </summary>
		public static class Informations
		{
			/// <summary>
			/// Container of entity name
			/// </summary>
			public const string EntityName = "WMSStorageConfigMG";
			
			/// <summary>
			/// Container of entitySetName name
			/// </summary>
			public const string EntitySetName = "WMSStorageConfigMGSet";
			
			/// <summary>
			/// Informations about CodDepMg58
			/// </summary>
			public const string CodDepMg58 = "CodDepMg58";
			
			/// <summary>
			/// Informations about DittaCg18
			/// </summary>
			public const string DittaCg18 = "DittaCg18";
			
			/// <summary>
			/// Informations about Id
			/// </summary>
			public const string Id = "Id";
			
			/// <summary>
			/// Informations about Rowversion
			/// </summary>
			public const string Rowversion = "Rowversion";
			
			/// <summary>
			/// Informations about WMSStorageConfigMG_DepositoMG
			/// </summary>
			public const string WMSStorageConfigMG_DepositoMG = "WMSStorageConfigMG_DepositoMG";
			
		}

		#region External properties

		DepositoMG _wMSStorageConfigMG_DepositoMG;
		[DataMember]
		[ExternalRelation]
		[Validations.Mandatory]
		public DepositoMG WMSStorageConfigMG_DepositoMG
		{ 
			get { return _wMSStorageConfigMG_DepositoMG; }
			set 
			{
				if (!Object.Equals(value, _wMSStorageConfigMG_DepositoMG)) 
				{
					OnPropertyChanging("WMSStorageConfigMG_DepositoMG");
					_wMSStorageConfigMG_DepositoMG = value;
					if (value != null)
					{
						// Assigning the warehouse copies its CodDep and DittaCg18 into this
						// record's own fields, whose setters are private. This keeps the stored
						// pair in step with the linked warehouse.
						CodDepMg58 = (string)value.GetPropertyValue("CodDep");
						DittaCg18 = (decimal)value.GetPropertyValue("DittaCg18");
					}
					else 
					{
						// Clearing the warehouse resets the fields to null and 0. Validation then
						// flags CodDepMg58 and the relation as missing.
						CodDepMg58 = null;
						DittaCg18 = 0;
					}
					OnPropertyChanged("WMSStorageConfigMG_DepositoMG");
				}
			}
		}

        /// <summary>
        /// Set the external data source (<see cref="DepositoMG"/>) by eventually loading it from an external entity set (see <see cref="ExternalRelationAttribute"/> for more informations)
        /// </summary>
        /// <param name="externalKey">The key of DepositoMG</param>
        public void SetExternal_WMSStorageConfigMG_DepositoMG_FromKey(DepositoMG.DepositoMGKey externalKey)
        {
            // The name must match the relation property name, as kept in
            // Informations.WMSStorageConfigMG_DepositoMG.
            base.LoadExternal("WMSStorageConfigMG_DepositoMG", externalKey);
        }

	#endregion

    #region Equality members

        public override bool Equals(object obj)
        {
            // The cast below is reached only after base.Equals has accepted obj.
            if (!base.Equals(obj))
            {
                return false;
            }

            var other = (WMSStorageConfigMG)obj;
            if (!object.Equals(Id, other.Id))
            {
                return false;
            }

            // Id alone is not enough. The base class applies its own rule for added items before
            // any extended comparison.
            if (!base.CustomEqualityEvaluationForAddedItems(other))
            {
                return false;
            }

            // A type that implements ICanExtendEntityEquals adds its own comparison on top of Id.
            // Otherwise Id decides.
            var modified = this as ICanExtendEntityEquals<WMSStorageConfigMG>;
            if (modified == null)
            {
                return true;
            }

            return modified.ExtendEquals(other);
        }

        public override int GetHashCode()
        {
            // The hash uses Id plus the extended hash, the same parts Equals compares, so equal
            // records hash alike.
            int hashCode = Id.GetHashCode();
            
            var modified = this as ICanExtendEntityEquals<WMSStorageConfigMG>;
            if (modified == null)
            {
                return hashCode;
            }

            return hashCode ^ modified.ExtendGetHashCode();
        }

        public static bool operator ==(WMSStorageConfigMG obj, WMSStorageConfigMG other)
        {
            // Casting to object avoids calling this operator recursively. Two nulls are equal, and
            // null never equals an instance.
            if ((object)obj != null)
            {
                return obj.Equals(other);
            }
            else
            {
                return (object)other == null;
            }
        }

        public static bool operator !=(WMSStorageConfigMG obj, WMSStorageConfigMG other)
        {
            return !(obj == other);
        }   

        #region IEntityWithKey Members

        /// <summary>
        /// Create a Key for the entity.
        /// </summary>
        /// <returns>Returns a new instance of <see cref="WMSStorageConfigMGKey" /></returns>
        public override SolraDex.AlyCE.DomainModel.IEntityKey CreateKey()
        {
            return new WMSStorageConfigMGKey();
        }

        #endregion

        #region IStronglyTypedEntity Members

        /// <summary>
        /// Create a Key for the entity.
        /// </summary>
        /// <param name="currentEntity">An instance of <see cref="WMSStorageConfigMG" />.</param>
        /// <returns>Returns a new instance of <see cref="WMSStorageConfigMGKey" /></returns>
        public override SolraDex.AlyCE.DomainModel.IEntityKey CreateKey(SolraDex.AlyCE.DomainModel.IEntity currentEntity)
        {
            return new WMSStorageConfigMGKey((WMSStorageConfigMG)currentEntity);
        }

        #endregion

        #endregion

        #region WMSStorageConfigMGKey

        /// <summary>
        /// Strongly typed key class for the entity WMSStorageConfigMG
        /// </summary>
        [DataContract(IsReference = true)]
        public class WMSStorageConfigMGKey : SolraDex.AlyCE.DomainModel.BaseKey
        {
            #region Constructors

            /// <summary>
            /// Initializes a new instance of the <see cref="WMSStorageConfigMGKey"/> class.
            /// </summary>
            public WMSStorageConfigMGKey()
            {
            }

            /// <summary>
            /// Initializes a new instance of the <see cref="WMSStorageConfigMGKey"/> class based on the given instance of <see cref="SolraDex.AlyCE.DomainModel.IEntity" />.
            /// </summary>
            /// <param name="currentEntity">The current instance of <see cref="SolraDex.AlyCE.DomainModel.IEntity" />.</param>
            public WMSStorageConfigMGKey(WMSStorageConfigMG currentEntity) : base(currentEntity)
            {
            }

            #endregion

            private Int32 _id;
            [DataMember]
            public Int32 Id
            {
                get
                {
                    // While the key is attached to an entity, it reads the entity's live Id, so
                    // the stored _id can be stale. Once detached, it falls back to _id.
                    if ((object)EntityOwner != null)
                    {
                        return ((WMSStorageConfigMG)EntityOwner).Id;
                    }
                    else
                    {
                        return _id;
                    }
                }
                set
                {
                    // The value is kept locally and also pushed to the owner, so the key stays
                    // correct after the owner is detached.
                    _id = value;
                    if ((object)EntityOwner != null)
                    {
                        ((WMSStorageConfigMG)EntityOwner).Id = value;
                    }
                }
            }
            
        }
        #endregion
    }
    #endregion
}
