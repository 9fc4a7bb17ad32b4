#pragma warning disable 1591
using System;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;


namespace SolraDex.Alyante.MG_Documenti
{
    #region MetadataEntita ExportPDFDocumentoLopMG

    /// <summary>
    /// Metadata information for the 'ExportPDFDocumentoLopMG' entity.
    /// </summary>
    [MetadataType(typeof(ExportPDFDocumentoLopMG_Validations))]
    [DataContract(IsReference = true)]
    public  class ExportPDFDocumentoLopMG : BaseEntity, IEntityWithTypedKey<ExportPDFDocumentoLopMG.ExportPDFDocumentoLopMGKey>
    {

    #region Informations
        /// <summary>
        /// Defines the informations related to the 'ExportPDFDocumentoLopMG' entity.
        /// </summary>
        public static class Informations
        {
            /// <summary>
            /// NumReg must match the property name passed to the change events.
            /// </summary>
            public const string EntityName = "ExportPDFDocumentoLopMG";
            public const string EntitySetName = "ExportPDFDocumentoLopMGSet";
            public const string NumReg = "NumReg";
        }
    #endregion Informations

    #region Constructors

        /// <summary>
        /// Registers the validation metadata for the <see cref="ExportPDFDocumentoLopMG"/> entity.
        /// </summary>
        static ExportPDFDocumentoLopMG()
        {
            // Without this provider, TypeDescriptor does not read the MetadataType attribute, so
            // attributes declared on ExportPDFDocumentoLopMG_Validations would not be seen through
            // it. It runs once, before the first use of the type.
            TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(ExportPDFDocumentoLopMG), typeof(ExportPDFDocumentoLopMG_Validations)), typeof(ExportPDFDocumentoLopMG));
        }

        /// <summary>
        /// Initializes a new instance of <see cref="ExportPDFDocumentoLopMG"/> entity.
        /// </summary>
        public ExportPDFDocumentoLopMG()
	    {

        }

    #endregion Constructors

    #region Properties
    
        /// <summary>
        ///  Gets or sets the NumReg property. 
        /// </summary>
        [DataMember]
        [Mandatory()]
        [MaxTextLength(12)]
        public string NumReg
        {
            get
            {
                return _numReg;
            }
            set
            {
                // Assigning the same string again raises no events. Object.Equals compares strings
                // by value, and null equals null.
                if (!Object.Equals(value, _numReg))
                {
                    OnPropertyChanging("NumReg");
                    _numReg = value;
                    OnPropertyChanged("NumReg");
                }
            }
        }
        
        /// <summary>
        /// Gets an <see cref="T:ExportPDFDocumentoLopMGKey"/> instance containing the current entity key.
        /// </summary>
        public ExportPDFDocumentoLopMGKey CurrentKey
        {
            get
            {
                return ((IEntityWithKey)this).CurrentKey as ExportPDFDocumentoLopMGKey;
            }
        }

        #endregion Properties

    #region Equals methods
        public override bool Equals(object obj)
        {
            if (base.Equals(obj) == false)
            {
                return false;
            }
            // The cast relies on base.Equals having returned false for other types; otherwise it
            // throws InvalidCastException. Equality rests on NumReg, the only key field, plus any
            // extension.
            ExportPDFDocumentoLopMG info = (ExportPDFDocumentoLopMG)obj;
            if (!Object.Equals(this.NumReg, info.NumReg)) return false;
            if (base.CustomEqualityEvaluationForAddedItems(info) == false)
            {
                return false;
            }
            ICanExtendEntityEquals<ExportPDFDocumentoLopMG> thisE = this as ICanExtendEntityEquals<ExportPDFDocumentoLopMG>;
            return thisE == null || thisE.ExtendEquals(info);
        }

        public override int GetHashCode()
        {
            // A null NumReg hashes to 0. The hash follows NumReg, so changing it while the entity
            // sits in a hash-based collection leaves it unreachable there.
            int keyhash = this.NumReg != null ? this.NumReg.GetHashCode() : 0;
            ICanExtendEntityEquals<ExportPDFDocumentoLopMG> thisE = this as ICanExtendEntityEquals<ExportPDFDocumentoLopMG>;
            return thisE == null ? keyhash : keyhash ^ thisE.ExtendGetHashCode();
        }

        public static bool operator ==(ExportPDFDocumentoLopMG obj, ExportPDFDocumentoLopMG other)
        {
            // Casting to object checks for null by reference without calling this operator again.
            // Two nulls are equal.
            return (object)obj == null ? (object)other == null : obj.Equals(other);
        }

        public static bool operator !=(ExportPDFDocumentoLopMG obj, ExportPDFDocumentoLopMG other)
        {
            return (obj == other) == false;
        }
        #endregion Equals methods

   #region Methods
   
        /// <summary>
        /// Creates a new instance of <see cref="ExportPDFDocumentoLopMGKey"/> without setting its properties.
        /// </summary>
        public override IEntityKey CreateKey()
        {
            return new ExportPDFDocumentoLopMGKey();
        }

        /// <summary>
        /// Creates a new instance of <see cref="ExportPDFDocumentoLopMGKey"/> bound to the current entity. The key properties
        /// will be initialized with the current entity properties values.
        /// </summary>
        public override IEntityKey CreateKey(IEntity currentEntity)
        {
            // Throws InvalidCastException for any other entity type.
            return new ExportPDFDocumentoLopMGKey((ExportPDFDocumentoLopMG)currentEntity);
        }
   #endregion Methods

   #region CurrentKey
        /// <summary>
        /// The key object for the current <see cref="ExportPDFDocumentoLopMG"/> entity.
        /// </summary>
		[DataContract(IsReference = true)]
        public class ExportPDFDocumentoLopMGKey : BaseKey
        {
            #region Constructors
			/// <summary>
			/// Initializes a new instance of <see cref="ExportPDFDocumentoLopMGKey"/> class.
			/// </summary>
            public ExportPDFDocumentoLopMGKey() : base() { }

			/// <summary>
			/// Initializes a new instance of <see cref="ExportPDFDocumentoLopMGKey"/> class.
			/// </summary>
			/// <param name="currentEntity">The entity that owns the key.</param>
            public ExportPDFDocumentoLopMGKey(ExportPDFDocumentoLopMG currentEntity) : base(currentEntity) { }
            #endregion Constructors

            #region Properties
        
            /// <summary>
            ///  Gets or sets the NumReg key property. 
            /// </summary>
			[DataMember]
            public string NumReg
            {
                get
                {
                    // A bound key reads the owner's NumReg, so the two never diverge. An unbound
                    // key uses its own field.
                    if (EntityOwner != null)
                    {
                        return ((ExportPDFDocumentoLopMG)EntityOwner).NumReg;
                    }
                    return _numReg;
                }
                set
                {
                    // The value is stored locally and pushed to the owner. The owner's setter does
                    // not write back into the key, so there is no loop.
                    _numReg = value;
                    if (EntityOwner != null)
                    {
                        ((ExportPDFDocumentoLopMG)EntityOwner).NumReg = value;
                    }
                }
            }
            #endregion Properties

            #region private fields
            private string _numReg;
            #endregion private fields
        }
        #endregion CurrentKey

        #region private fields
        private string _numReg;
        #endregion private fields
    }
    #endregion ExportPDFDocumentoLopMG
}
#pragma warning restore 1591
