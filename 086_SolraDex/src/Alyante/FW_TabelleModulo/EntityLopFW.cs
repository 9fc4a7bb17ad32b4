/*
 * Defines a serializable entity with three length-limited text values, A, Da and Result, whose
 * setters report every real change through the base entity's PropertyChanging and PropertyChanged
 * hooks. A static constructor links EntityLopFW_Validations as the metadata source, so attributes
 * declared there are seen by TypeDescriptor-based consumers as if they were on this class. Keys
 * come from the nested EntityLopFWKey, which the two CreateKey overrides build empty or from an
 * entity, while CurrentKey returns the base key typed as that class.
 */
namespace SolraDex.Alyante.FW_TabelleModulo
{
    using System;
    using SolraDex.AlyCE.DomainModel;
    using System.ComponentModel;
    using System.ComponentModel.DataAnnotations;
    using SolraDex.AlyCE.DomainModel.Validations;
    using System.Runtime.Serialization;
    using SolraDex.Alyante.FW_TabelleModulo;
    
    
    /// <summary>
    /// IsReference=true makes the data contract serializer preserve object identity, so an instance
    /// reached twice in one graph is written once and referenced afterwards.
    /// </summary>
    [DataContractAttribute(IsReference=true)]
    [MetadataTypeAttribute(typeof(EntityLopFW_Validations))]
    public class EntityLopFW : BaseEntity, IEntityWithTypedKey<EntityLopFW.EntityLopFWKey>
    {
        
        /// <summary>
        /// Backing field for A; write it only through the property so change notifications are
        /// raised.
        /// </summary>
        private string _A;
        
        private string _Da;
        
        private string _Result;
        #region Initialization
        
        /// <summary>
        /// Runs once, before the type is first used, so the metadata link is in place before any
        /// instance is described or validated.
        /// </summary>
        static EntityLopFW()
        {
            TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(EntityLopFW), typeof(EntityLopFW_Validations)), typeof(EntityLopFW));
        }
        #endregion
        #region Informations
        /// <summary>
        /// Costanti della classe.
        /// </summary>
        public static class Informations
        {
            /// <summary>
            /// Nome dell'entità
            /// </summary>
            public const string EntityName = "EntityLopFW";
            /// <summary>
            /// Nome del set dell'entità
            /// </summary>
            public const string EntitySetName = "EntityLopFWSet";
            /// <summary>
            /// Nome della proprietà: 'A'
            /// </summary>
            public const string A = "A";
            /// <summary>
            /// Nome della proprietà: 'Da'
            /// </summary>
            public const string Da = "Da";
            /// <summary>
            /// Nome della proprietà: 'Result'
            /// </summary>
            public const string Result = "Result";
        }
        #endregion
        #region Properties
        /// <summary>
        /// Declares a 10-character limit for A, matching the one on Da.
        /// </summary>
        [DataMemberAttribute()]
        [MaxTextLengthAttribute(10)]
        public string A
        {
            get
            {
                return this._A;
            }
            set
            {
                // Equal values, including null replaced by null, raise no notifications; Changing
                // fires before the write and Changed after it, so listeners see the old value
                // first and then the new one.
                if ((object.Equals(value, this._A) == false))
                {
                    this.OnPropertyChanging("A");
                    this._A = value;
                    this.OnPropertyChanged("A");
                }
            }
        }
        
        [DataMemberAttribute()]
        [MaxTextLengthAttribute(10)]
        public string Da
        {
            get
            {
                return this._Da;
            }
            set
            {
                if ((object.Equals(value, this._Da) == false))
                {
                    this.OnPropertyChanging("Da");
                    this._Da = value;
                    this.OnPropertyChanged("Da");
                }
            }
        }
        
        /// <summary>
        /// Result allows 50 characters, five times the limit of A and Da.
        /// </summary>
        [DataMemberAttribute()]
        [MaxTextLengthAttribute(50)]
        public string Result
        {
            get
            {
                return this._Result;
            }
            set
            {
                if ((object.Equals(value, this._Result) == false))
                {
                    this.OnPropertyChanging("Result");
                    this._Result = value;
                    this.OnPropertyChanged("Result");
                }
            }
        }
        #endregion
        #region Navigations
        #endregion
        #region Methods
        #region CurrentKey & CreateKey
        /// <summary>
        /// Recupera la chiave dell'istanza
        /// </summary>
        public EntityLopFWKey CurrentKey
        {
            get
            {
                // Reads the key through the explicit IEntityWithKey member and casts it; a null
                // key returns null, while a key of another type throws InvalidCastException.
                return ((EntityLopFWKey)(((IEntityWithKey)(this)).CurrentKey));
            }
        }
        
        /// <summary>
        /// Factory for EntityLopFWKey
        /// </summary>
        public override IEntityKey CreateKey()
        {
            // Builds a key with no entity attached, using the base key's parameterless
            // constructor.
            return new EntityLopFWKey();
        }
        
        /// <summary>
        /// Factory for EntityLopFWKey
        /// </summary>
        public override IEntityKey CreateKey(IEntity currentEntity)
        {
            // The argument must be an EntityLopFW, otherwise the cast throws InvalidCastException
            // before the key is built.
            return new EntityLopFWKey(((EntityLopFW)(currentEntity)));
        }
        #endregion
        #endregion
        #region Key and Set
        /// <summary>
        /// Adds no members of its own, so all key content and behaviour come from BaseKey.
        /// </summary>
        [DataContractAttribute(IsReference=true)]
        public class EntityLopFWKey : BaseKey
        {
            public EntityLopFWKey() : 
                    base()
            {
            }
            
            /// <summary>
            /// Constructor.
            /// </summary>
            /// <param name="currentEntity">Entità corrente sorgente della chiave</param>
            public EntityLopFWKey(EntityLopFW currentEntity) : 
                    base(((IEntity)(currentEntity)))
            {
            }
        }
        #endregion
    }
}
