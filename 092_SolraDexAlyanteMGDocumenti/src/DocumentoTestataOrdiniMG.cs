/*
 * Holds the order-specific part of a document header as a change-notifying entity whose properties
 * map one-to-one to columns of the DO18_DOCTESORD table. Its two key fields, DittaCg18 and
 * NumregCo99, come from an owning DocumentoTestataMG: once Parent is set, their getters read the
 * parent's "Ditta" and "NumReg" values instead of the local fields. A nested key class mirrors
 * those two fields and writes through to the entity that owns it. Equality and hashing combine
 * base equality with the two key fields, so attaching a parent can change both the key and the
 * hash.
 */
#pragma warning disable 1591
using System;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;


namespace SolraDex.Alyante.MG_Documenti
{
    #region MetadataEntita DocumentoTestataOrdiniMG

    /// <summary>
    /// Metadata information for the 'DocumentoTestataOrdiniMG' entity.
    /// </summary>
    [MetadataType(typeof(DocumentoTestataOrdiniMG_Validations))]
    [DataContract(IsReference = true)]
    public  class DocumentoTestataOrdiniMG : BaseEntity, IEntityWithTypedKey<DocumentoTestataOrdiniMG.DocumentoTestataOrdiniMGKey>
    {
    #region DatabaseInformations
        /// <summary>
        /// Defines the informations for the database mapping related to the 'DocumentoTestataOrdiniMG' entity.
        /// </summary>
        public static class DatabaseInformations
        {
            /// <summary>
            /// Physical column names, one for each persisted property below, each with the same
            /// member name. Parent has no column here because it is a navigation property, not a
            /// stored value.
            /// </summary>
            public const string TableName = "DO18_DOCTESORD";
            public const string Datacons = "DO18_DATACONS";
            public const string Dataconsint = "DO18_DATACONSINT";
            public const string Dataconsorig = "DO18_DATACONSORIG";
            public const string DittaCg18 = "DO18_DITTA_CG18";
            public const string FlgConfrit = "DO18_FLGCONFRIT";
            public const string FlgEvastot = "DO18_FLGEVASTOT";
            public const string FlgNoevasparz = "DO18_FLGNOEVASPARZ";
            public const string FlgNonann = "DO18_FLGNONANN";
            public const string FlgNonpiuev = "DO18_FLGNONPIUEV";
            public const string FlgRicpreev = "DO18_FLGRICPREEV";
            public const string Ggtollercons = "DO18_GGTOLLERCONS";
            public const string NumregCo99 = "DO18_NUMREG_CO99";
            public const string Priorita = "DO18_PRIORITA";
            public const string Tipoinoltro = "DO18_TIPOINOLTRO";
            public const string Tipoordine = "DO18_TIPOORDINE";
        }
    #endregion DatabaseInformations

    #region Informations
        /// <summary>
        /// Defines the informations related to the 'DocumentoTestataOrdiniMG' entity.
        /// </summary>
        public static class Informations
        {
            /// <summary>
            /// These property names match the literal strings that the setters pass to
            /// OnPropertyChanging and OnPropertyChanged. They are not referenced there, so renaming
            /// a property means editing both places.
            /// </summary>
            public const string EntityName = "DocumentoTestataOrdiniMG";
            public const string EntitySetName = "DocumentoTestataOrdiniMGSet";
            public const string Datacons = "Datacons";
            public const string Dataconsint = "Dataconsint";
            public const string Dataconsorig = "Dataconsorig";
            public const string DittaCg18 = "DittaCg18";
            public const string FlgConfrit = "FlgConfrit";
            public const string FlgEvastot = "FlgEvastot";
            public const string FlgNoevasparz = "FlgNoevasparz";
            public const string FlgNonann = "FlgNonann";
            public const string FlgNonpiuev = "FlgNonpiuev";
            public const string FlgRicpreev = "FlgRicpreev";
            public const string Ggtollercons = "Ggtollercons";
            public const string NumregCo99 = "NumregCo99";
            public const string Priorita = "Priorita";
            public const string Tipoinoltro = "Tipoinoltro";
            public const string Tipoordine = "Tipoordine";
            public const string Parent = "Parent";
        }
    #endregion Informations

    #region Constructors

        /// <summary>
        /// Registers the validation metadata for the <see cref="DocumentoTestataOrdiniMG"/> entity.
        /// </summary>
        static DocumentoTestataOrdiniMG()
        {
            // Runs once, before the type is first used. It registers a type description provider
            // so that TypeDescriptor-based consumers also see the attributes declared on
            // DocumentoTestataOrdiniMG_Validations as if they were on this type.
            TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(DocumentoTestataOrdiniMG), typeof(DocumentoTestataOrdiniMG_Validations)), typeof(DocumentoTestataOrdiniMG));
        }

        /// <summary>
        /// Initializes a new instance of <see cref="DocumentoTestataOrdiniMG"/> entity.
        /// </summary>
        public DocumentoTestataOrdiniMG()
	    {

        }

    #endregion Constructors

    #region Properties
    
        /// <summary>
        ///  Gets or sets the Datacons property. 
        /// </summary>
        [DataMember]
        public System.Nullable<System.DateTime> Datacons
        {
            get
            {
                return _datacons;
            }
            set
            {
                // Object.Equals on the boxed nullable treats two nulls as equal, so writing null
                // over null, or the same date again, raises no events. On a real change, Changing
                // fires before the field is written and Changed fires after.
                if (!Object.Equals(value, _datacons))
                {
                    OnPropertyChanging("Datacons");
                    _datacons = value;
                    OnPropertyChanged("Datacons");
                }
            }
        }
        
        /// <summary>
        ///  Gets or sets the Dataconsint property. 
        /// </summary>
        [DataMember]
        public System.Nullable<System.DateTime> Dataconsint
        {
            get
            {
                return _dataconsint;
            }
            set
            {
                // Same guard as Datacons. Only a real value change, including to or from null,
                // raises the pair of events.
                if (!Object.Equals(value, _dataconsint))
                {
                    OnPropertyChanging("Dataconsint");
                    _dataconsint = value;
                    OnPropertyChanged("Dataconsint");
                }
            }
        }
        
        /// <summary>
        ///  Gets or sets the Dataconsorig property. 
        /// </summary>
        [DataMember]
        public System.Nullable<System.DateTime> Dataconsorig
        {
            get
            {
                return _dataconsorig;
            }
            set
            {
                // Same guard as Datacons. The Changing/assign/Changed order lets listeners read
                // the old value in the first event and the new value in the second.
                if (!Object.Equals(value, _dataconsorig))
                {
                    OnPropertyChanging("Dataconsorig");
                    _dataconsorig = value;
                    OnPropertyChanged("Dataconsorig");
                }
            }
        }
        
        /// <summary>
        ///  Gets or sets the DittaCg18 property. 
        /// </summary>
        [DataMember]
        [Mandatory()]
        [WellFormedNumber(5, 0)]
        internal decimal DittaCg18
        {
            get
            {
                // While attached, the value always comes from the parent and the local field is
                // ignored. Unboxing with (decimal) throws if the parent returns null or a
                // non-decimal boxed value.
                if (Parent != null)
                {
                    object value = Parent.GetPropertyValue("Ditta");
                    return (decimal)value;
                }
                return _dittaCg18;
            }
            private set
            {
                // Events fire and the key updates only when the value differs and no parent is
                // attached. In every other case, including while a parent is attached, the field
                // is overwritten silently and the key is left alone.
                if (!Object.Equals(value, _dittaCg18) && Parent == null)
                {
                    OnPropertyChanging("DittaCg18");
                    _dittaCg18 = value;
                    // Writing back into the key does not loop. Example: the field holds 3 and 7 is
                    // set, so events fire and the field becomes 7. The key's setter then pushes 7
                    // back to this setter, which now sees 7 equal to 7, takes the else branch and
                    // stops.
                    this.CurrentKey.DittaCg18 = value;
                    OnPropertyChanged("DittaCg18");
                }
                else
                {
                    // With a parent attached, this stored value stays hidden by the getter. It
                    // becomes visible only after Parent is cleared.
                    _dittaCg18 = value;
                }
            }
        }
        
        /// <summary>
        ///  Gets or sets the FlgConfrit property. 
        /// </summary>
        [DataMember]
        [Mandatory()]
        public byte FlgConfrit
        {
            get
            {
                return _flgConfrit;
            }
            set
            {
                // The flags are compared as boxed bytes by value. Setting 1 when 1 is already
                // stored raises nothing.
                if (!Object.Equals(value, _flgConfrit))
                {
                    OnPropertyChanging("FlgConfrit");
                    _flgConfrit = value;
                    OnPropertyChanged("FlgConfrit");
                }
            }
        }
        
        /// <summary>
        ///  Gets or sets the FlgEvastot property. 
        /// </summary>
        [DataMember]
        [Mandatory()]
        public byte FlgEvastot
        {
            get
            {
                return _flgEvastot;
            }
            set
            {
                if (!Object.Equals(value, _flgEvastot))
                {
                    OnPropertyChanging("FlgEvastot");
                    _flgEvastot = value;
                    OnPropertyChanged("FlgEvastot");
                }
            }
        }
        
        /// <summary>
        ///  Gets or sets the FlgNoevasparz property. 
        /// </summary>
        [DataMember]
        [Mandatory()]
        public byte FlgNoevasparz
        {
            get
            {
                return _flgNoevasparz;
            }
            set
            {
                if (!Object.Equals(value, _flgNoevasparz))
                {
                    OnPropertyChanging("FlgNoevasparz");
                    _flgNoevasparz = value;
                    OnPropertyChanged("FlgNoevasparz");
                }
            }
        }
        
        /// <summary>
        ///  Gets or sets the FlgNonann property. 
        /// </summary>
        [DataMember]
        [Mandatory()]
        public byte FlgNonann
        {
            get
            {
                return _flgNonann;
            }
            set
            {
                if (!Object.Equals(value, _flgNonann))
                {
                    OnPropertyChanging("FlgNonann");
                    _flgNonann = value;
                    OnPropertyChanged("FlgNonann");
                }
            }
        }
        
        /// <summary>
        ///  Gets or sets the FlgNonpiuev property. 
        /// </summary>
        [DataMember]
        [Mandatory()]
        public byte FlgNonpiuev
        {
            get
            {
                return _flgNonpiuev;
            }
            set
            {
                if (!Object.Equals(value, _flgNonpiuev))
                {
                    OnPropertyChanging("FlgNonpiuev");
                    _flgNonpiuev = value;
                    OnPropertyChanged("FlgNonpiuev");
                }
            }
        }
        
        /// <summary>
        ///  Gets or sets the FlgRicpreev property. 
        /// </summary>
        [DataMember]
        [Mandatory()]
        public byte FlgRicpreev
        {
            get
            {
                return _flgRicpreev;
            }
            set
            {
                if (!Object.Equals(value, _flgRicpreev))
                {
                    OnPropertyChanging("FlgRicpreev");
                    _flgRicpreev = value;
                    OnPropertyChanged("FlgRicpreev");
                }
            }
        }
        
        /// <summary>
        ///  Gets or sets the Ggtollercons property. 
        /// </summary>
        [DataMember]
        [WellFormedNumber(3, 0)]
        public System.Nullable<decimal> Ggtollercons
        {
            get
            {
                return _ggtollercons;
            }
            set
            {
                // Decimal equality ignores trailing zeros. Setting 5.0m when 5m is stored counts
                // as no change, so no events fire and the old representation is kept.
                if (!Object.Equals(value, _ggtollercons))
                {
                    OnPropertyChanging("Ggtollercons");
                    _ggtollercons = value;
                    OnPropertyChanged("Ggtollercons");
                }
            }
        }
        
        /// <summary>
        ///  Gets or sets the NumregCo99 property. 
        /// </summary>
        [DataMember]
        [Mandatory()]
        [MaxTextLength(12)]
        internal string NumregCo99
        {
            get
            {
                // Mirrors the parent's "NumReg" value. Here a null from the parent passes through
                // the string cast as null, unlike the decimal cast in DittaCg18.
                if (Parent != null)
                {
                    object value = Parent.GetPropertyValue("NumReg");
                    return (string)value;
                }
                return _numregCo99;
            }
            private set
            {
                // Same rules as DittaCg18: a silent store when unchanged or parented, and
                // otherwise events plus a key update that ends after one round trip.
                if (!Object.Equals(value, _numregCo99) && Parent == null)
                {
                    OnPropertyChanging("NumregCo99");
                    _numregCo99 = value;
                    this.CurrentKey.NumregCo99 = value;
                    OnPropertyChanged("NumregCo99");
                }
                else
                {
                    _numregCo99 = value;
                }
            }
        }
        
        /// <summary>
        ///  Gets or sets the Priorita property. 
        /// </summary>
        [DataMember]
        [Mandatory()]
        [WellFormedNumber(2, 0)]
        public decimal Priorita
        {
            get
            {
                return _priorita;
            }
            set
            {
                // Priorita, Tipoinoltro and Tipoordine are non-nullable decimals, so the default 0
                // counts as a value. Setting 0 on a new instance raises no events.
                if (!Object.Equals(value, _priorita))
                {
                    OnPropertyChanging("Priorita");
                    _priorita = value;
                    OnPropertyChanged("Priorita");
                }
            }
        }
        
        /// <summary>
        ///  Gets or sets the Tipoinoltro property. 
        /// </summary>
        [DataMember]
        [Mandatory()]
        [WellFormedNumber(2, 0)]
        public decimal Tipoinoltro
        {
            get
            {
                return _tipoinoltro;
            }
            set
            {
                if (!Object.Equals(value, _tipoinoltro))
                {
                    OnPropertyChanging("Tipoinoltro");
                    _tipoinoltro = value;
                    OnPropertyChanged("Tipoinoltro");
                }
            }
        }
        
        /// <summary>
        ///  Gets or sets the Tipoordine property. 
        /// </summary>
        [DataMember]
        [Mandatory()]
        [WellFormedNumber(2, 0)]
        public decimal Tipoordine
        {
            get
            {
                return _tipoordine;
            }
            set
            {
                if (!Object.Equals(value, _tipoordine))
                {
                    OnPropertyChanging("Tipoordine");
                    _tipoordine = value;
                    OnPropertyChanged("Tipoordine");
                }
            }
        }
        
        /// <summary>
        /// Gets an <see cref="T:DocumentoTestataOrdiniMGKey"/> instance containing the current entity key.
        /// </summary>
        public DocumentoTestataOrdiniMGKey CurrentKey
        {
            get
            {
                // Reads the key held by the base entity and returns null if that key is not a
                // DocumentoTestataOrdiniMGKey. The DittaCg18 and NumregCo99 setters dereference it
                // without a check.
                return ((IEntityWithKey)this).CurrentKey as DocumentoTestataOrdiniMGKey;
            }
        }

        /// <summary>
        /// Gets or sets the Parent navigation property.
        /// </summary>
		[DataMember]
        public DocumentoTestataMG Parent
        {
            get
            {
                // The parent is stored by the base entity. Any parent that is not a
                // DocumentoTestataMG reads back as null.
                return ((IEntity)this).ParentEntity as DocumentoTestataMG;
            }
            internal set
            {
                // ParentEntity is assigned before the key fields are copied, and the order
                // matters. Because Parent is already non-null, the two assignments below take
                // their setters' silent branch, with no events and no key update, and only
                // snapshot the parent's values into the local fields.
                if (!Object.Equals(value, ((IEntity)this).ParentEntity))
                {
                    OnPropertyChanging("Parent");
                    ((IEntity)this).ParentEntity = value;
                    if (value != null)
                    {
                        // Requires the parent's "Ditta" to be a boxed decimal. Otherwise the
                        // unboxing cast throws after ParentEntity has already been changed and
                        // before Changed is raised.
                        DittaCg18 = (decimal)Parent.GetPropertyValue("Ditta");
                        NumregCo99 = (string)Parent.GetPropertyValue("NumReg");
                    }
                    // Clearing Parent to null skips the copy and keeps the last snapshotted
                    // values. From then on the getters return those values.
                    OnPropertyChanged("Parent");
                }
            }
        }

        #endregion Properties

    #region Equals methods
        /// <summary>
        /// Checks run in order and stop at the first failure: base equality, then the two key
        /// fields, then the base's added-item check, then an optional extension hook. The key
        /// fields are read through their getters, so attached entities compare their parents'
        /// values.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (base.Equals(obj) == false)
            {
                return false;
            }
            DocumentoTestataOrdiniMG info = (DocumentoTestataOrdiniMG)obj;
            if (!Object.Equals(this.DittaCg18, info.DittaCg18)) return false;
            if (!Object.Equals(this.NumregCo99, info.NumregCo99)) return false;
            if (base.CustomEqualityEvaluationForAddedItems(info) == false)
            {
                return false;
            }
            ICanExtendEntityEquals<DocumentoTestataOrdiniMG> thisE = this as ICanExtendEntityEquals<DocumentoTestataOrdiniMG>;
            return thisE == null || thisE.ExtendEquals(info);
        }

        public override int GetHashCode()
        {
            // XOR of the two key hashes, with a null NumregCo99 contributing 0. The hash therefore
            // changes when a parent is attached or a key field changes, which matters while the
            // entity sits in a hash-based collection.
            int keyhash = this.DittaCg18.GetHashCode() ^ (this.NumregCo99 != null ? this.NumregCo99.GetHashCode() : 0);
            ICanExtendEntityEquals<DocumentoTestataOrdiniMG> thisE = this as ICanExtendEntityEquals<DocumentoTestataOrdiniMG>;
            // An instance that implements ICanExtendEntityEquals folds its extra hash in with XOR.
            // This matches Equals, which consults ExtendEquals on the same instances.
            return thisE == null ? keyhash : keyhash ^ thisE.ExtendGetHashCode();
        }

        public static bool operator ==(DocumentoTestataOrdiniMG obj, DocumentoTestataOrdiniMG other)
        {
            // Casting to object forces a reference null check and avoids calling this operator
            // recursively. Two nulls are equal, null against non-null is not, and anything else
            // defers to Equals.
            return (object)obj == null ? (object)other == null : obj.Equals(other);
        }

        public static bool operator !=(DocumentoTestataOrdiniMG obj, DocumentoTestataOrdiniMG other)
        {
            // Defined as the exact negation of ==, so the two operators never disagree.
            return (obj == other) == false;
        }
        #endregion Equals methods

   #region Methods
   
        /// <summary>
        /// Creates a new instance of <see cref="DocumentoTestataOrdiniMGKey"/> without setting its properties.
        /// </summary>
        public override IEntityKey CreateKey()
        {
            // A key created this way has no owner, so its properties read and write only its own
            // fields.
            return new DocumentoTestataOrdiniMGKey();
        }

        /// <summary>
        /// Creates a new instance of <see cref="DocumentoTestataOrdiniMGKey"/> bound to the current entity. The key properties
        /// will be initialized with the current entity properties values.
        /// </summary>
        public override IEntityKey CreateKey(IEntity currentEntity)
        {
            // Binds the key to the given entity. The cast throws if the entity is of another type.
            return new DocumentoTestataOrdiniMGKey((DocumentoTestataOrdiniMG)currentEntity);
        }
   #endregion Methods

   #region CurrentKey
        /// <summary>
        /// The key object for the current <see cref="DocumentoTestataOrdiniMG"/> entity.
        /// </summary>
		[DataContract(IsReference = true)]
        public class DocumentoTestataOrdiniMGKey : BaseKey
        {
            #region Constructors
			/// <summary>
			/// Initializes a new instance of <see cref="DocumentoTestataOrdiniMGKey"/> class.
			/// </summary>
            public DocumentoTestataOrdiniMGKey() : base() { }

			/// <summary>
			/// Initializes a new instance of <see cref="DocumentoTestataOrdiniMGKey"/> class.
			/// </summary>
			/// <param name="currentEntity">The entity that owns the key.</param>
            public DocumentoTestataOrdiniMGKey(DocumentoTestataOrdiniMG currentEntity) : base(currentEntity) { }
            #endregion Constructors

            #region Properties
        
            /// <summary>
            ///  Gets or sets the DittaCg18 key property. 
            /// </summary>
			[DataMember]
            public decimal DittaCg18
            {
                // A bound key holds no value of its own. It always reads from the owner, which in
                // turn may read from the owner's parent.
                get
                {
                    if (EntityOwner != null)
                    {
                        return ((DocumentoTestataOrdiniMG)EntityOwner).DittaCg18;
                    }
                    return _dittaCg18;
                }
                set
                {
                    // The local field is written first, so an unbound key still keeps the value. A
                    // bound key also pushes it to the owner's private setter, which the nested
                    // class can reach, and that setter applies its own change and parent rules.
                    _dittaCg18 = value;
                    if (EntityOwner != null)
                    {
                        ((DocumentoTestataOrdiniMG)EntityOwner).DittaCg18 = value;
                    }
                }
            }
            /// <summary>
            ///  Gets or sets the NumregCo99 key property. 
            /// </summary>
			[DataMember]
            public string NumregCo99
            {
                get
                {
                    if (EntityOwner != null)
                    {
                        // Same read-through rule as DittaCg18: a bound key reports the owner's
                        // current NumregCo99, which is the parent's value while a parent is
                        // attached.
                        return ((DocumentoTestataOrdiniMG)EntityOwner).NumregCo99;
                    }
                    return _numregCo99;
                }
                set
                {
                    // Store locally, then push to the owner. The owner's setter returns here once
                    // with an equal value and stops there.
                    _numregCo99 = value;
                    if (EntityOwner != null)
                    {
                        ((DocumentoTestataOrdiniMG)EntityOwner).NumregCo99 = value;
                    }
                }
            }
            #endregion Properties

            #region private fields
            /// <summary>
            /// These fields are read only while the key has no owner. Once bound, they track writes
            /// but are never returned.
            /// </summary>
            private decimal _dittaCg18;
            private string _numregCo99;
            #endregion private fields
        }
        #endregion CurrentKey

        #region private fields
        /// <summary>
        /// Backing fields for the properties above. They start at their defaults: null dates, 0 for
        /// the decimals and the flags, and a null number.
        /// </summary>
        private System.Nullable<System.DateTime> _datacons;
        private System.Nullable<System.DateTime> _dataconsint;
        private System.Nullable<System.DateTime> _dataconsorig;
        /// <summary>
        /// _dittaCg18 and _numregCo99 are the only fields that can differ from what their
        /// properties return: while Parent is set, they hold a snapshot that the getters ignore.
        /// </summary>
        private decimal _dittaCg18;
        private byte _flgConfrit;
        private byte _flgEvastot;
        private byte _flgNoevasparz;
        private byte _flgNonann;
        private byte _flgNonpiuev;
        private byte _flgRicpreev;
        private System.Nullable<decimal> _ggtollercons;
        private string _numregCo99;
        private decimal _priorita;
        private decimal _tipoinoltro;
        private decimal _tipoordine;
        #endregion private fields
    }
    #endregion DocumentoTestataOrdiniMG
}
#pragma warning restore 1591
