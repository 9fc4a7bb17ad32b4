namespace SolraDex.AlyCE.MetaData.Descriptors
{
    using DomainModel;
    using System;
    using System.Collections.Generic;
    using System.Collections.ObjectModel;
    using System.ComponentModel.DataAnnotations;
    using System.Linq;
    using System.Runtime.Serialization;
    using System.Xml.Serialization;
    using SolraDex.AlyCE.Common;
    using SolraDex.AlyCE.Common.Messages;
    using SolraDex.AlyCE.MetaData.Validations;
    using SolraDex.AlyCE.Shared;

    /// <summary>
    /// Descrive un'entità a partire dalle sue caratteristiche generali (difinite in IEntityDescriptor).
    /// </summary>
    [DataContract(IsReference = true)]
    public class EntityDescriptor : IEntityDescriptor, IValidatableObject
    {
        #region Template

        /// <summary>
        /// The text property code template
        /// </summary>
        private const string TextPropertyCodeTemplate = "TP01";

        /// <summary>
        /// The text property description template
        /// </summary>
        private const string TextPropertyDescriptionTemplate = "TP02";

        /// <summary>
        /// The text property short description template
        /// </summary>
        private const string TextPropertyShortDescriptionTemplate = "TP03";

        /// <summary>
        /// The text property long description template
        /// </summary>
        private const string TextPropertyLongDescriptionTemplate = "TP04";

        /// <summary>
        /// The decimal property template
        /// </summary>
        private const string DecimalPropertyTemplate = "TP05";

        /// <summary>
        /// The integer property template
        /// </summary>
        private const string IntegerPropertyTemplate = "TP06";

        /// <summary>
        /// The time property template
        /// </summary>
        private const string TimePropertyTemplate = "TP07";

        /// <summary>
        /// The date time property template
        /// </summary>
        private const string DateTimePropertyTemplate = "TP08";

        /// <summary>
        /// The administrative amount property template
        /// </summary>
        private const string AdministrativeAmountPropertyTemplate = "TP09";

        /// <summary>
        /// The trade amount property template
        /// </summary>
        private const string TradeAmountPropertyTemplate = "TP10";

        /// <summary>
        /// The price property template
        /// </summary>
        private const string PricePropertyTemplate = "TP11";

        /// <summary>
        /// The quantity property template
        /// </summary>
        private const string QuantityPropertyTemplate = "TP12";

        /// <summary>
        /// The interval property descriptor template
        /// </summary>
        private const string IntervalPropertyDescriptorTemplate = "TP13";

        /// <summary>
        /// The percentage property template
        /// </summary>
        private const string PercentagePropertyTemplate = "TP15";

        /// <summary>
        /// The boolean property template
        /// </summary>
        private const string BooleanPropertyTemplate = "TP16";

        /// <summary>
        /// The binary property template
        /// </summary>
        private const string BinaryPropertyTemplate = "TP17";

        /// <summary>
        /// The unique identifier property code template
        /// </summary>
        private const string GuidPropertyCodeTemplate = "TP18";

        /// <summary>
        /// The enum string property template
        /// </summary>
        private const string EnumStringPropertyTemplate = "TP19";

        /// <summary>
        /// The enum true property template
        /// </summary>
        private const string EnumTruePropertyTemplate = "TP20";

        /// <summary>
        /// The concurrency strategy template
        /// </summary>
        private const string ConcurrencyStrategyTemplate = "TP21";

        /// <summary>
        /// the list of supported template names.
        /// </summary>
        public static List<string> TemplateList = new List<string>
        {
            "TP01",
            "TP02",
            "TP03",
            "TP04",
            "TP05",
            "TP06",
            "TP07",
            "TP08",
            "TP09",
            "TP10",
            "TP11",
            "TP12",
            "TP13",
            "TP15",
            "TP16",
            "TP17",
            "TP18",
            "TP19",
            "TP20",
            "TP21"
        };
        #endregion Template

        /// <summary>
        /// Initializes a new instance of the <see cref="EntityDescriptor"/> class.
        /// </summary>
        public EntityDescriptor()
        {
            this.Properties = new PropertyDescriptorCollection();
            this.PropertiesLinked = new PropertyDescriptorCollection();
            this.ExternalRelations = new RelationDescriptorCollection();
            this.InternalRelations = new RelationDescriptorCollection();
            this.AvailableDeserializationLevels = new AvailableDeserializationLevelCollection();
            this.HierarchyType = HierarchyType.None;
        }

        /// <summary>
        /// Gets or sets the name of the entity definito dal modello di dominio
        /// </summary>
        [Mandatory]
        [ValidIdentifier]
        [MaxTextLength(50)]
        [DataMember]
        [Trim]
        public string EntityName { get; set; }

        /// <summary>
        /// Gets or sets the properties
        /// </summary>
        [DataMember]
        [Mandatory]
        public PropertyDescriptorCollection Properties { get; set; }

        /// <summary>
        /// Gets or sets the properties
        /// </summary>
        [DataMember]
        public PropertyDescriptorCollection PropertiesLinked { get; set; }

        /// <summary>
        /// Gets or sets the internal relations
        /// </summary>
        [DataMember]
        public RelationDescriptorCollection InternalRelations { get; set; }

        /// <summary>
        /// Relazioni verso entità gestite da altri moduli.
        /// </summary>
        [DataMember]
        public RelationDescriptorCollection ExternalRelations { get; set; }

        /// <summary>
        /// derivedEntities
        /// </summary>
        [DataMember]
        public Collection<EntityDescriptor> DerivedEntities { get; set; }

        /// <summary>
        /// Informazioni relative al riordino
        /// </summary>
        [DataMember]
        public OrderingInfoDescriptorCollection OrderingInfos { get; set; }

        /// <summary>
        /// Gets the is row number property descriptor.
        /// </summary>
        /// <value>The is row number property descriptor.</value>
        public IPropertyDescriptor IsRowNumberPropertyDescriptor
        {
            get
            {
                var orderingInfoRowNumberProperty = this.OrderingInfos.Single(p => p.IsRowNumber);
                return this.Properties.Single<PropertyDescriptor>(p => p.PropertyName == orderingInfoRowNumberProperty.PropertyName);
            }
        }

        /// <summary>
        /// Gets or sets the decription
        /// </summary>
        [DataMember]
        [Mandatory]
        public IDescriptions Descriptions { get; set; }

        /// <summary>
        /// Gets or sets the information on type
        /// </summary>
        [DataMember]
        public TypeInfoDescriptor TypeInfoDescriptor { get; set; }

        /// <summary>
        /// Gets or sets the Descriptor of Business types
        /// </summary>
        [DataMember]
        public BizDescriptor BizDescriptor { get; set; }

        /// <summary>
        /// Gets or sets the information on type
        /// </summary>
        [DataMember]
        public TypeInfoDescriptor TypeSetInfoDescriptor { get; set; }

        /// <summary>
        /// Gets or sets the information on type
        /// </summary>
        [DataMember]
        public TypeInfoDescriptor TypeKeyInfoDescriptor { get; set; }

        /// <summary>
        /// Gets or sets the BusinessNames
        /// </summary>
        [DataMember]
        public BizNameCollection BizNames { get; set; }

        /// <summary>
        /// Indica se l'entità è a forma libera (quindi le property eventuali sono estese)
        /// </summary>
        [DataMember]
        public bool IsFreeExtension { get; set; }

        /// <summary>
        /// Gets or sets the type of the extended attributes
        /// </summary>
        [DataMember]
        public short? ExtendedAttributesType { get; set; }

        /// <summary>
        /// Gets or sets the AvailableViewTypes
        /// </summary>
        [DataMember]
        public AvailableDeserializationLevelCollection AvailableDeserializationLevels { get; set; }

        /// <summary>
        /// Indica il tipo di Gerarchia applicata, default none
        /// </summary>
        [DataMember]
        public HierarchyType HierarchyType { get; set; }

        /// <summary>
        /// TPH property descriptor
        /// </summary>
        [DataMember]
        public IPropertyDescriptor TPHPropertyDescriptor { get; set; }

        /// <summary>
        /// Gets or sets the TPH discriminator value
        /// </summary>
        [DataMember]
        [MaxTextLength(50)]
        [AlphaNumericType]
        public string TPHDiscriminatorValue { get; set; }

        /// <summary>
        /// Indica se l'entity è embedded o meno
        /// </summary>
        [DataMember]
        public EmbeddedEntityTypeEnum EmbeddedEntityType { get; set; }

        /// <summary>
        /// Determines if entity descriptor is db mapped.
        /// </summary>
        /// <remarks>
        /// An entity is considered db mapped if it is a user embedded entity with at least one
        /// db mapped property, a fake embedded entity or a free extension entity.</remarks>
        public bool IsDBmapped
        {
            get
            {
                var propertyList = Properties;

                if ((EmbeddedEntityType == EmbeddedEntityTypeEnum.User && propertyList.Any<PropertyDescriptor>(p => p.IsDBMapped))
                    || EmbeddedEntityType == EmbeddedEntityTypeEnum.Fake
                    || IsFreeExtension)
                {
                    return true;
                }
                else
                {
                    return false;
                }
            }
        }

        /// <summary>
        /// Gets the first property marked as description, if any.
        /// </summary>
        public IPropertyDescriptor DescriptionProperty
        {
            get
            {
                return this.Properties.FirstOrDefault<PropertyDescriptor>(x => x.IsDescription);
            }
        }

        #region IEntityDescriptor Members

        string IEntityDescriptor.EntityName
        {
            get { return this.EntityName; }
            set { this.EntityName = value; }
        }

        IPropertyDescriptorCollection IEntityDescriptor.Properties
        {
            get { return this.Properties; }
            set { this.Properties = (PropertyDescriptorCollection)value; }
        }

        IPropertyDescriptorCollection IEntityDescriptor.PropertiesLinked
        {
            get { return this.PropertiesLinked; }
            set { this.PropertiesLinked = (PropertyDescriptorCollection)value; }
        }

        IRelationDescriptorCollection IEntityDescriptor.InternalRelations
        {
            get { return this.InternalRelations; }
            set { this.InternalRelations = (RelationDescriptorCollection)value; }
        }

        IRelationDescriptorCollection IEntityDescriptor.ExternalRelations
        {
            get { return this.ExternalRelations; }
            set { this.ExternalRelations = (RelationDescriptorCollection)value; }
        }

        IOrderingInfoDescriptorCollection IEntityDescriptor.OrderingInfos
        {
            get { return this.OrderingInfos; }
            set { this.OrderingInfos = (OrderingInfoDescriptorCollection)value; }
        }

        IDescriptions IEntityDescriptor.Descriptions
        {
            get { return this.Descriptions; }
            set { this.Descriptions = value; }
        }

        ITypeInfoDescriptor IEntityDescriptor.TypeInfoDescriptor
        {
            get { return this.TypeInfoDescriptor; }
            set { this.TypeInfoDescriptor = (TypeInfoDescriptor)value; }
        }

        IBizDescriptor IEntityDescriptor.BizDescriptor
        {
            get { return this.BizDescriptor; }
            set { this.BizDescriptor = (BizDescriptor)value; }
        }

        IBizNameList IEntityDescriptor.BizNames
        {
            get { return this.BizNames; }
            set { this.BizNames = (BizNameCollection)value; }
        }

        ITypeInfoDescriptor IEntityDescriptor.TypeSetInfoDescriptor
        {
            get { return this.TypeSetInfoDescriptor; }
            set { this.TypeSetInfoDescriptor = (TypeInfoDescriptor)value; }
        }

        ITypeInfoDescriptor IEntityDescriptor.TypeKeyInfoDescriptor
        {
            get { return this.TypeKeyInfoDescriptor; }
            set { this.TypeKeyInfoDescriptor = (TypeInfoDescriptor)value; }
        }

        bool IEntityDescriptor.IsFreeExtension
        {
            get { return this.IsFreeExtension; }
            set
            {
                // do not consider the value. 
                // the stored value is based on the value of the ExtendedAttributesType property
                this.IsFreeExtension = this.ExtendedAttributesType.HasValue;
            }
        }

        short? IEntityDescriptor.ExtendedAttributesType
        {
            get { return this.ExtendedAttributesType; }
            set { this.ExtendedAttributesType = value; }
        }

        /// <summary>
        /// Retrieves the bizactivation server entities of this entity descriptor
        /// </summary>
        /// <returns>IActivationInfo collection</returns>
        IEnumerable<IActivationInfo> IEntityDescriptor.RetriveActivationInfoServer()
        {
            return this.RetriveActivationInfoServer();
        }

        /// <summary>
        /// Finds the property descriptor starting from an entity descriptor.
        /// </summary>
        /// <param name="entityName">Name of the entity.</param>
        /// <param name="propertyName">Name of the property.</param>
        /// <returns>The first property descriptor that match both entityname and propertyname
        /// if exists, otherwhise null
        /// </returns>
        IPropertyDescriptor IEntityDescriptor.FindPropertyDescriptor(string entityName, string propertyName)
        {
            IPropertyDescriptor searchedProperty = null;

            IEntityDescriptor searchedEntity = ((IEntityDescriptor)this).FindChildEntityDescriptor(entityName);
            if (searchedEntity != null)
            {
                searchedProperty = searchedEntity.Properties.Find(propertyName);                
            }

            return searchedProperty;
        }

        /// <summary>
        /// Finds in depth an entity descriptor in an internal relation
        /// </summary>
        /// <param name="entityName">name of the entity to be searched</param>
        /// <returns>searched entity descriptor, otherwhie null</returns>
        IEntityDescriptor IEntityDescriptor.FindChildEntityDescriptor(string entityName)
        {
            IEntityDescriptor searchedEntity = null;

            if (this.EntityName == entityName)
            {
                return this;
            }

            foreach (RelationDescriptor internalRelation in this.InternalRelations)
            {
                if (internalRelation.DependentEntityDescriptor != null &&
                    !internalRelation.DependentEntityDescriptor.EntityName.Equals(this.EntityName))
                {
                    searchedEntity = ((IEntityDescriptor)internalRelation.DependentEntityDescriptor).FindChildEntityDescriptor(entityName);
                    if (searchedEntity != null)
                    {
                        break;
                    }
                }
            }

            return searchedEntity;
        }

        /// <summary>
        /// Gets or sets the AvailableViewTypes
        /// </summary>
        /// <value>
        /// The available view types.
        /// </value>
        IAvailableDeserializationLevelCollection IEntityDescriptor.AvailableDeserializationLevels
        {
            get
            {
                return this.AvailableDeserializationLevels;
            }

            set
            {
                this.AvailableDeserializationLevels = (AvailableDeserializationLevelCollection)value;
            }
        }

        /// <summary>
        /// Indica il tipo di Gerarchia applicata
        /// </summary>
        /// <value>
        /// The hierarchy type.
        /// </value>
        HierarchyType IEntityDescriptor.HierarchyType
        {
            get
            {
                return this.HierarchyType;
            }

            set
            {
                this.HierarchyType = value;
            }
        }

        /// <summary>
        /// Gets or sets the propertyDescriptor of the TPH
        /// </summary>
        /// <value>
        /// The TPH property descriptor.
        /// </value>
        IPropertyDescriptor IEntityDescriptor.TPHPropertyDescriptor
        {
            get
            {
                return this.TPHPropertyDescriptor;
            }

            set
            {
                this.TPHPropertyDescriptor = value;
            }
        }

        /// <summary>
        /// Gets or sets the tph discriminator value.
        /// </summary>
        /// <value>
        /// The tph discriminator value.
        /// </value>
        string IEntityDescriptor.TPHDiscriminatorValue
        {
            get
            {
                return this.TPHDiscriminatorValue;
            }

            set
            {
                this.TPHDiscriminatorValue = value;
            }
        }
        #endregion



        /// <summary>
        /// Returns the name of the entity.
        /// </summary>
        /// <returns>The entity name.</returns>
        public override string ToString()
        {
            return this.EntityName;
        }

        /// <summary>
        /// Gets all the distinct activation infos of this entity, its internal entities and its derived entities.
        /// </summary>
        /// <returns>The activation infos.</returns>
        public IEnumerable<IActivationInfo> RetriveActivationInfoServer()
        {
            List<string> entityAlreadyExaminedList = new List<string>();
            foreach (IActivationInfo activationInfoEntity in this.RetriveActivationInfoForEntity(this, false, entityAlreadyExaminedList).Distinct())
            {
                yield return activationInfoEntity;
            }
        }

        /// <summary>
        /// Retrieve the activation info, starting from an entity. Recursive math used.
        /// </summary>
        /// <param name="ed">The Entity Descriptor</param>
        /// <param name="isInternalOrExternalEntityDescriptor">flag to determine that current entity descriptor is an internal (child) or external (foreign link) or not (false)</param>
        /// <param name="entityAlreadyExaminedList">the list of entity name alreay retrived to avoid recursive mess</param>
        /// <returns>the list of activation info of this entity and childs</returns>
        private IEnumerable<IActivationInfo> RetriveActivationInfoForEntity(IEntityDescriptor ed, bool isInternalOrExternalEntityDescriptor, List<string> entityAlreadyExaminedList)
        {
            List<IActivationInfo> retVal = new List<IActivationInfo>();

            if (ed != null && !entityAlreadyExaminedList.Contains(ed.EntityName))
            {
                entityAlreadyExaminedList.Add(ed.EntityName);

                if (!isInternalOrExternalEntityDescriptor)
                {
                    retVal.Add(ed.TypeInfoDescriptor.Activation);
                    retVal.Add(ed.TypeKeyInfoDescriptor.Activation);
                    retVal.Add(ed.TypeSetInfoDescriptor.Activation);
                }

                foreach (IRelationDescriptor relation in ed.InternalRelations)
                {
                    if ((object)relation.DependentEntityDescriptor != (object)relation.PrincipalEntityDescriptor)
                    {
                        List<IActivationInfo> childs = this.RetriveActivationInfoForEntity(relation.DependentEntityDescriptor, true, entityAlreadyExaminedList).ToList();
                        if (childs != null && childs.Count > 0)
                        {
                            retVal.AddRange(childs);
                        }
                    }
                }

                // get the same information of derived entities
                if (ed.DerivedEntities != null)
                {
                    foreach (IEntityDescriptor theDerivedEntity in ed.DerivedEntities)
                    {
                        List<IActivationInfo> derivedEntitries = this.RetriveActivationInfoForEntity(theDerivedEntity, false, entityAlreadyExaminedList).ToList();
                        if (derivedEntitries != null && derivedEntitries.Count > 0)
                        {
                            retVal.AddRange(derivedEntitries);
                        }
                    }
                }
            }

            return retVal;
        }

        /// <summary>
        /// Aggiungi property a un IEntityDescriptor
        /// </summary>
        /// <param name="template">template per cui tipo di proprietà creare</param>
        /// <param name="propertyName">Nome della property</param>
        /// <returns>Descrittore della Property inserita nell'entità corrente</returns>
        public PropertyDescriptor AddProperty(string template, string propertyName)
        {
            if (string.IsNullOrEmpty(propertyName))
            {
                throw new ArgumentNullException("propertyName");
            }

            PropertyDescriptor propertyDescriptor = null;

            switch (template)
            {
                case TextPropertyCodeTemplate:
                    propertyDescriptor = this.AddTextPropertyDescriptor(propertyName, true, true, 50);
                    break;
                case TextPropertyDescriptionTemplate:
                    propertyDescriptor = this.AddTextPropertyDescriptor(propertyName, false, true, 50);
                    break;
                case TextPropertyShortDescriptionTemplate:
                    propertyDescriptor = this.AddTextPropertyDescriptor(propertyName, false, false, 25);
                    break;
                case TextPropertyLongDescriptionTemplate:
                    propertyDescriptor = this.AddTextPropertyDescriptor(propertyName, false, false, 150);
                    break;
                case DecimalPropertyTemplate:
                    propertyDescriptor = this.AddNumericPropertyDescriptor(propertyName, false, false, 19, 6);
                    break;
                case IntegerPropertyTemplate:
                    propertyDescriptor = this.AddNumericPropertyDescriptor(propertyName, false, false, 9, 0);
                    break;
                case TimePropertyTemplate:
                    propertyDescriptor = this.AddTimePropertyDescriptor(propertyName, false, false);
                    break;
                case DateTimePropertyTemplate:
                    propertyDescriptor = this.AddDateTimePropertyDescriptor(propertyName, false, false);
                    break;
                case AdministrativeAmountPropertyTemplate:
                    propertyDescriptor = this.AddAdministrativeAmountPropertyDescriptor(propertyName, false, CurrencyTypeEnum.None, 19, 6);
                    break;
                case TradeAmountPropertyTemplate:
                    propertyDescriptor = this.AddTradeAmountPropertyDescriptor(propertyName, false, CurrencyTypeEnum.None, 19, 6);
                    break;
                case PricePropertyTemplate:
                    propertyDescriptor = this.AddPricePropertyDescriptor(propertyName, false, CurrencyTypeEnum.None, 19, 6);
                    break;
                case QuantityPropertyTemplate:
                    propertyDescriptor = this.AddQuantityPropertyDescriptor(propertyName, false, 17, 6);
                    break;
                case IntervalPropertyDescriptorTemplate:
                    propertyDescriptor = this.AddIntervalPropertyDescriptor(propertyName, false, 13, 6);
                    break;
                case PercentagePropertyTemplate:
                    propertyDescriptor = this.AddPercentagePropertyDescriptor(propertyName, false, 5, 2);
                    break;
                case BooleanPropertyTemplate:
                    propertyDescriptor = this.AddBooleanPropertyDescriptor(propertyName, false);
                    break;
                case BinaryPropertyTemplate:
                    propertyDescriptor = this.AddBinaryPropertyDescriptor(propertyName, false);
                    break;
                case GuidPropertyCodeTemplate:
                    propertyDescriptor = this.AddGuidPropertyDescriptor(propertyName, true, true);
                    break;
                case EnumStringPropertyTemplate:
                    propertyDescriptor = this.AddEnumStringPropertyDescriptor(propertyName, propertyName, false, false, 2);
                    break;
                case EnumTruePropertyTemplate:
                    propertyDescriptor = this.AddEnumTruePropertyDescriptor(propertyName, propertyName, false, false, 2);
                    break;
                case ConcurrencyStrategyTemplate:
                    propertyDescriptor = this.AddConcurrencyStrategyPropertyDescriptor(propertyName, false, false);
                    break;
            }

            return propertyDescriptor;
        }

        /// <summary>
        /// Make a new defaulted EntityDescriptor
        /// </summary>
        /// <param name="entityName">the entity name</param>
        /// <param name="bizNames">the business names</param>
        /// <returns>An EntityDescriptor ready to be serialized</returns>
        public static EntityDescriptor MakeDefaultDescriptor(string entityName, IList<string> bizNames)
        {
            return new EntityDescriptor
            {
                BizNames = new BizNameCollection(bizNames),
                EntityName = entityName,
                TypeInfoDescriptor = new TypeInfoDescriptor()
            };
        }

        /// <summary>
        /// Aggiunge un campo di tipo testo/nvarchar ad un'entità
        /// </summary>
        /// <param name="propertyName">Nome della property</param>
        /// <param name="isKey">Indica se la proprietà è di tipo chiave oppure no</param>
        /// <param name="mandatory">Indica se il campo deve obbligatoriamente contenere dati oppure no</param>
        /// <param name="maxLength">Imposta il numero massimo di caratteri che può contenre la property</param>
        public PropertyDescriptor AddTextPropertyDescriptor(string propertyName, bool isKey, bool mandatory, int maxLength)
        {
            var descriptor = new PropertyDescriptor
            {
                PropertyName = propertyName,
                IsKey = isKey,
                Mandatory = mandatory,
                Order = this.Properties.Count,
                PropertyDomainInfo = new PropertyDomainInfo
                {
                    SystemTypeName = typeof(string).FullName,
                    GEType = FormatTypeEnum.String,
                    MaxLength = maxLength
                },
                PropertyDBMapDescriptor = new PropertyDBMapDescriptor
                {
                    TableName = this.EntityName,
                    FieldName = propertyName,
                    DbTypeName = "nvarchar"
                }
            };

            this.Properties.Add(descriptor);
            return descriptor;
        }

        /// <summary>
        /// Aggiunge un campo di tipo numerico ad un'entità
        /// </summary>
        /// <param name="propertyName">Nome della property</param>
        /// <param name="isKey">Indica se la proprietà è di tipo chiave oppure no</param>
        /// <param name="mandatory">Indica se il campo deve obbligatoriamente contenere dati oppure no</param>
        /// <param name="maxLength">Imposta la lunghezza massima su cui si deve definire il campo</param>
        /// <param name="scale">Imposta le cifre decimali da definire per questo campo</param>
        public PropertyDescriptor AddNumericPropertyDescriptor(string propertyName, bool isKey, bool mandatory, int maxLength, int scale)
        {
            var descriptor = new PropertyDescriptor
            {
                PropertyName = propertyName,
                IsKey = isKey,
                Mandatory = mandatory,
                Order = this.Properties.Count,
                PropertyDomainInfo = new PropertyDomainInfo
                {
                    SystemTypeName = scale > 0 ? typeof(decimal).FullName : typeof(int).FullName,
                    GEType = FormatTypeEnum.Integer,
                    MaxLength = maxLength,
                    Scale = scale
                },
                PropertyDBMapDescriptor = new PropertyDBMapDescriptor
                {
                    TableName = this.EntityName,
                    FieldName = propertyName,
                    DbTypeName = scale > 0 ? "decimal" : "int"
                }
            };

            this.Properties.Add(descriptor);
            return descriptor;
        }

        /// <summary>
        /// Aggiunge un campo di tipo Ora ad un'entità
        /// </summary>
        /// <param name="propertyName">Nome della property</param>
        /// <param name="isKey">Indica se la proprietà è di tipo chiave oppure no</param>
        /// <param name="mandatory">Indica se il campo deve obbligatoriamente contenere dati oppure no</param>
        public PropertyDescriptor AddTimePropertyDescriptor(string propertyName, bool isKey, bool mandatory)
        {
            var descriptor = new PropertyDescriptor
            {
                PropertyName = propertyName,
                IsKey = isKey,
                Mandatory = mandatory,
                Order = this.Properties.Count,
                PropertyDomainInfo = new PropertyDomainInfo
                {
                    SystemTypeName = typeof(DateTime).FullName,
                    GEType = FormatTypeEnum.Time,
                },
                PropertyDBMapDescriptor = new PropertyDBMapDescriptor
                {
                    TableName = this.EntityName,
                    FieldName = propertyName,
                    DbTypeName = "datetime"
                }
            };

            this.Properties.Add(descriptor);
            return descriptor;
        }

        /// <summary>
        /// Aggiunge un campo di tipo Data-Ora ad un'entità
        /// </summary>
        /// <param name="propertyName">Nome della property</param>
        /// <param name="isKey">Indica se la proprietà è di tipo chiave oppure no</param>
        /// <param name="mandatory">Indica se il campo deve obbligatoriamente contenere dati oppure no</param>
        public PropertyDescriptor AddDateTimePropertyDescriptor(string propertyName, bool isKey, bool mandatory)
        {
            var descriptor = new PropertyDescriptor
            {
                PropertyName = propertyName,
                IsKey = isKey,
                Mandatory = mandatory,
                Order = this.Properties.Count,
                PropertyDomainInfo = new PropertyDomainInfo
                {
                    SystemTypeName = typeof(DateTime).FullName,
                    GEType = FormatTypeEnum.Date,
                },
                PropertyDBMapDescriptor = new PropertyDBMapDescriptor
                {
                    TableName = this.EntityName,
                    FieldName = propertyName,
                    DbTypeName = "datetime"
                }
            };

            this.Properties.Add(descriptor);
            return descriptor;
        }

        /// <summary>
        /// Aggiunge una Property al EntityDescriptor
        /// </summary>
        /// <param name="propertyName">Nome dell'attributo</param>
        /// <param name="mandatory">Mandatory</param>
        /// <param name="currencyLink">La Valuta collegata della colonna</param>
        /// <param name="maxLength">Lunghezza massima</param>
        /// <param name="scale">Numero delle cifre decimali</param>
        public PropertyDescriptor AddAdministrativeAmountPropertyDescriptor(string propertyName, bool mandatory, CurrencyTypeEnum currencyLink, int maxLength, int scale)
        {
            return this.AddAdministrativeAmountPropertyDescriptor(propertyName, mandatory, currencyLink, maxLength, scale, null);
        }

        /// <summary>
        /// Aggiunge una Property al EntityDescriptor
        /// </summary>
        /// <param name="propertyName">Nome dell'attributo</param>
        /// <param name="mandatory">Mandatory</param>
        /// <param name="currencyLink">La Valuta collegata della colonna</param>
        /// <param name="maxLength">Lunghezza massima</param>
        /// <param name="scale">Numero delle cifre decimali</param>
        /// <param name="entityCurrencyPath">il path del campo che contiene la valuta di tutte le property di tipo grandezza</param>
        public PropertyDescriptor AddAdministrativeAmountPropertyDescriptor(string propertyName, bool mandatory, CurrencyTypeEnum currencyLink, int maxLength, int scale, string entityCurrencyPath)
        {
            var descriptor = new PropertyDescriptor
            {
                PropertyName = propertyName,
                Mandatory = mandatory,
                Order = this.Properties.Count,
                PropertyDomainInfo = new PropertyDomainInfo
                {
                    SystemTypeName = typeof(decimal).FullName,
                    GEType = FormatTypeEnum.AdministrativeAmount,
                    CurrencyLink = currencyLink,
                    MaxLength = maxLength,
                    Scale = scale,
                    EntityCurrencyPath = entityCurrencyPath
                },
                PropertyDBMapDescriptor = new PropertyDBMapDescriptor
                {
                    TableName = this.EntityName,
                    FieldName = propertyName,
                    DbTypeName = "decimal"
                }
            };

            this.Properties.Add(descriptor);
            return descriptor;
        }

        /// <summary>
        /// Aggiunge una Property al EntityDescriptor
        /// </summary>
        /// <param name="propertyName">Nome dell'attributo</param>
        /// <param name="mandatory">Mandatory</param>
        /// <param name="currencyLink">La Valuta collegata della colonna</param>
        /// <param name="maxLength">Lunghezza massima</param>
        /// <param name="scale">Numero delle cifre decimali</param>
        public PropertyDescriptor AddTradeAmountPropertyDescriptor(string propertyName, bool mandatory, CurrencyTypeEnum currencyLink, int maxLength, int scale)
        {
            return this.AddTradeAmountPropertyDescriptor(propertyName, mandatory, currencyLink, maxLength, scale, null);
        }

        /// <summary>
        /// Aggiunge una Property al EntityDescriptor
        /// </summary>
        /// <param name="propertyName">Nome dell'attributo</param>
        /// <param name="mandatory">Mandatory</param>
        /// <param name="currencyLink">La Valuta collegata della colonna</param>
        /// <param name="maxLength">Lunghezza massima</param>
        /// <param name="scale">Numero delle cifre decimali</param>
        /// <param name="entityCurrencyPath">il path del campo che contiene la valuta di tutte le property di tipo grandezza</param>
        public PropertyDescriptor AddTradeAmountPropertyDescriptor(string propertyName, bool mandatory, CurrencyTypeEnum currencyLink, int maxLength, int scale, string entityCurrencyPath)
        {
            var descriptor = new PropertyDescriptor
            {
                PropertyName = propertyName,
                Mandatory = mandatory,
                Order = this.Properties.Count,
                PropertyDomainInfo = new PropertyDomainInfo
                {
                    SystemTypeName = typeof(decimal).FullName,
                    GEType = FormatTypeEnum.TradeAmount,
                    CurrencyLink = currencyLink,
                    MaxLength = maxLength,
                    Scale = scale,
                    EntityCurrencyPath = entityCurrencyPath
                },
                PropertyDBMapDescriptor = new PropertyDBMapDescriptor
                {
                    TableName = this.EntityName,
                    FieldName = propertyName,
                    DbTypeName = "decimal"
                }
            };

            this.Properties.Add(descriptor);
            return descriptor;
        }

        /// <summary>
        /// Aggiunge una Property al EntityDescriptor
        /// </summary>
        /// <param name="propertyName">Nome dell'attributo</param>
        /// <param name="mandatory">Mandatory</param>
        /// <param name="currencyLink">La Valuta collegata della colonna</param>
        /// <param name="maxLength">Lunghezza massima</param>
        /// <param name="scale">Numero delle cifre decimali</param>
        public PropertyDescriptor AddPricePropertyDescriptor(string propertyName, bool mandatory, CurrencyTypeEnum currencyLink, int maxLength, int scale)
        {
            return this.AddPricePropertyDescriptor(propertyName, mandatory, currencyLink, maxLength, scale, null);
        }

        /// <summary>
        /// Aggiunge una Property al EntityDescriptor
        /// </summary>
        /// <param name="propertyName">Nome dell'attributo</param>
        /// <param name="mandatory">Mandatory</param>
        /// <param name="currencyLink">La Valuta collegata della colonna</param>
        /// <param name="maxLength">Lunghezza massima</param>
        /// <param name="scale">Numero delle cifre decimali</param>
        /// <param name="entityCurrencyPath">il path del campo che contiene la valuta di tutte le property di tipo grandezza</param>
        public PropertyDescriptor AddPricePropertyDescriptor(string propertyName, bool mandatory, CurrencyTypeEnum currencyLink, int maxLength, int scale, string entityCurrencyPath)
        {
            var descriptor = new PropertyDescriptor
            {
                PropertyName = propertyName,
                Mandatory = mandatory,
                Order = this.Properties.Count,
                PropertyDomainInfo = new PropertyDomainInfo
                {
                    SystemTypeName = typeof(decimal).FullName,
                    GEType = FormatTypeEnum.Price,
                    CurrencyLink = currencyLink,
                    MaxLength = maxLength,
                    Scale = scale,
                    EntityCurrencyPath = entityCurrencyPath
                },
                PropertyDBMapDescriptor = new PropertyDBMapDescriptor
                {
                    TableName = this.EntityName,
                    FieldName = propertyName,
                    DbTypeName = "decimal"
                }
            };

            this.Properties.Add(descriptor);
            return descriptor;
        }

        /// <summary>
        /// Aggiunge una Property al EntityDescriptor
        /// </summary>
        /// <param name="propertyName">Nome dell'attributo</param>
        /// <param name="mandatory">Mandatory</param>
        /// <param name="maxLength">Lunghezza massima</param>
        /// <param name="scale">Numero delle cifre decimali</param>
        public PropertyDescriptor AddQuantityPropertyDescriptor(string propertyName, bool mandatory, int maxLength, int scale)
        {
            var descriptor = new PropertyDescriptor
            {
                PropertyName = propertyName,
                Mandatory = mandatory,
                Order = this.Properties.Count,
                PropertyDomainInfo = new PropertyDomainInfo
                {
                    SystemTypeName = typeof(decimal).FullName,
                    GEType = FormatTypeEnum.Quantity,
                    MaxLength = maxLength,
                    Scale = scale,
                },
                PropertyDBMapDescriptor = new PropertyDBMapDescriptor
                {
                    TableName = this.EntityName,
                    FieldName = propertyName,
                    DbTypeName = "decimal"
                }
            };

            this.Properties.Add(descriptor);
            return descriptor;
        }

        /// <summary>
        /// Aggiunge una Property al EntityDescriptor
        /// </summary>
        /// <param name="propertyName">Nome dell'attributo</param>
        /// <param name="mandatory">Mandatory</param>
        /// <param name="maxLength">Lunghezza massima</param>
        /// <param name="scale">Numero delle cifre decimali</param>
        public PropertyDescriptor AddPercentagePropertyDescriptor(string propertyName, bool mandatory, int maxLength, int scale)
        {
            var descriptor = new PropertyDescriptor
            {
                PropertyName = propertyName,
                Mandatory = mandatory,
                Order = this.Properties.Count,
                PropertyDomainInfo = new PropertyDomainInfo
                {
                    SystemTypeName = typeof(decimal).FullName,
                    GEType = FormatTypeEnum.Percentage,
                    MaxLength = maxLength,
                    Scale = scale,
                },
                PropertyDBMapDescriptor = new PropertyDBMapDescriptor
                {
                    TableName = this.EntityName,
                    FieldName = propertyName,
                    DbTypeName = "decimal"
                }
            };

            this.Properties.Add(descriptor);
            return descriptor;
        }

        /// <summary>
        /// Aggiunge una Property al EntityDescriptor
        /// </summary>
        /// <param name="propertyName">Nome dell'attributo</param>
        /// <param name="mandatory">Mandatory</param>
        public PropertyDescriptor AddBooleanPropertyDescriptor(string propertyName, bool mandatory)
        {
            var descriptor = new PropertyDescriptor
            {
                PropertyName = propertyName,
                Mandatory = mandatory,
                Order = this.Properties.Count,
                PropertyDomainInfo = new PropertyDomainInfo
                {
                    SystemTypeName = typeof(bool).FullName,
                    GEType = FormatTypeEnum.Checkbox,
                },
                PropertyDBMapDescriptor = new PropertyDBMapDescriptor
                {
                    TableName = this.EntityName,
                    FieldName = propertyName,
                    DbTypeName = "bit"
                }
            };

            this.Properties.Add(descriptor);
            return descriptor;
        }

        /// <summary>
        /// Aggiunge una property di tipo BinaryObject
        /// </summary>
        /// <param name="propertyName">Nome della property</param>
        /// <param name="mandatory">Indica se il campo deve obbligatoriamente contenere dati oppure no</param>
        public PropertyDescriptor AddBinaryPropertyDescriptor(string propertyName, bool mandatory)
        {
            var descriptor = new PropertyDescriptor
            {
                PropertyName = propertyName,
                Mandatory = mandatory,
                Order = this.Properties.Count,
                PropertyDomainInfo = new PropertyDomainInfo
                {
                    SystemTypeName = typeof(byte[]).FullName,
                    GEType = FormatTypeEnum.File,
                },
                PropertyDBMapDescriptor = new PropertyDBMapDescriptor
                {
                    TableName = this.EntityName,
                    FieldName = propertyName,
                    DbTypeName = "binary"
                }
            };

            this.Properties.Add(descriptor);
            return descriptor;
        }

        /// <summary>
        /// Aggiunge una Property al EntityDescriptor indicata che sia di tipo UniqueIdentifier
        /// </summary>
        /// <param name="propertyName">Nome dell'attributo</param>
        /// <param name="isKey">Indica se la proprietà è di tipo chiave oppure no</param>
        /// <param name="mandatory">Indica se il campo deve obbligatoriamente contenere dati oppure no</param>
        public PropertyDescriptor AddGuidPropertyDescriptor(string propertyName, bool isKey, bool mandatory)
        {
            var descriptor = new PropertyDescriptor
            {
                PropertyName = propertyName,
                Mandatory = mandatory,
                Order = this.Properties.Count,
                IsKey = isKey,
                PropertyDomainInfo = new PropertyDomainInfo
                {
                    SystemTypeName = typeof(Guid).FullName,
                    GEType = FormatTypeEnum.UniqueIdentifier,
                },
                PropertyDBMapDescriptor = new PropertyDBMapDescriptor
                {
                    TableName = this.EntityName,
                    FieldName = propertyName,
                    DbTypeName = "uniqueidentifier"
                }
            };

            this.Properties.Add(descriptor);
            return descriptor;
        }

        /// <summary>
        /// Aggiunge una Property al EntityDescriptor indicata che sia di tipo Criteri d'interval
        /// </summary>
        /// <param name="propertyName">Nome dell'attributo</param>
        /// <param name="mandatory">Indica se il campo deve obbligatoriamente contenere dati oppure no</param>
        /// <param name="maxLength">Lunghezza massima</param>
        /// <param name="scale">Numero delle cifre decimali</param>
        public PropertyDescriptor AddIntervalPropertyDescriptor(string propertyName, bool mandatory, int maxLength, int scale)
        {
            var descriptor = new PropertyDescriptor
            {
                PropertyName = propertyName,
                Mandatory = mandatory,
                Order = this.Properties.Count,
                PropertyDomainInfo = new PropertyDomainInfo
                {
                    SystemTypeName = typeof(decimal).FullName,
                    GEType = FormatTypeEnum.IntervalCriteria,
                    MaxLength = maxLength,
                    Scale = scale
                },
                PropertyDBMapDescriptor = new PropertyDBMapDescriptor
                {
                    TableName = this.EntityName,
                    FieldName = propertyName,
                    DbTypeName = "decimal"
                }
            };

            this.Properties.Add(descriptor);
            return descriptor;
        }

        /// <summary>
        /// Aggiunge una Property al EntityDescriptor indicata che sia di tipo stringa di enum
        /// </summary>
        /// <param name="propertyName">Nome dell'attributo</param>
        /// <param name="rangeName">Nome Enum da usare</param>
        /// <param name="isKey">Indica se la proprietà è di tipo chiave oppure no</param>
        /// <param name="mandatory">Indica se il campo deve obbligatoriamente contenere dati oppure no</param>
        /// <param name="maxLength">Lunghezza massima</param>
        public PropertyDescriptor AddEnumStringPropertyDescriptor(string propertyName, string rangeName, bool isKey, bool mandatory, int maxLength)
        {
            var descriptor = new PropertyDescriptor
            {
                PropertyName = propertyName,
                IsKey = isKey,
                Mandatory = mandatory,
                Order = this.Properties.Count,
                PropertyDomainInfo = new PropertyDomainInfo
                {
                    SystemTypeName = typeof(string).FullName,
                    GEType = FormatTypeEnum.String,
                    MaxLength = maxLength,
                    RangeName = rangeName
                },
                PropertyDBMapDescriptor = new PropertyDBMapDescriptor
                {
                    TableName = this.EntityName,
                    FieldName = propertyName,
                    DbTypeName = "nvarchar"
                }
            };

            this.Properties.Add(descriptor);
            return descriptor;
        }

        /// <summary>
        /// Aggiunge una Property al EntityDescriptor indicata che sia di tipo Enum Intero
        /// </summary>
        /// <param name="propertyName">Nome dell'attributo</param>
        /// <param name="rangeName">Nome Enum da usare</param>
        /// <param name="isKey">Indica se la proprietà è di tipo chiave oppure no</param>
        /// <param name="mandatory">Indica se il campo deve obbligatoriamente contenere dati oppure no</param>
        /// <param name="maxLength">Lunghezza massima</param>
        public PropertyDescriptor AddEnumIntPropertyDescriptor(string propertyName, string rangeName, bool isKey, bool mandatory, int maxLength)
        {
            var descriptor = new PropertyDescriptor
            {
                PropertyName = propertyName,
                IsKey = isKey,
                Mandatory = mandatory,
                Order = this.Properties.Count,
                PropertyDomainInfo = new PropertyDomainInfo
                {
                    GEType = FormatTypeEnum.Integer,
                    MaxLength = maxLength,
                    RangeName = rangeName
                },
                PropertyDBMapDescriptor = new PropertyDBMapDescriptor
                {
                    TableName = this.EntityName,
                    FieldName = propertyName,
                    DbTypeName = "int"
                }
            };

            this.Properties.Add(descriptor);
            return descriptor;
        }

        /// <summary>
        /// Aggiunge una Property al EntityDescriptor indicata che sia di tipo Enum Intero (0 o 1)
        /// </summary>
        /// <param name="propertyName">Nome dell'attributo</param>
        /// <param name="rangeName">Nome Enum da usare</param>
        /// <param name="isKey">Indica se la proprietà è di tipo chiave oppure no</param>
        /// <param name="mandatory">Indica se il campo deve obbligatoriamente contenere dati oppure no</param>
        /// <param name="maxLength">Lunghezza massima</param>
        public PropertyDescriptor AddEnumTruePropertyDescriptor(string propertyName, string rangeName, bool isKey, bool mandatory, int maxLength)
        {
            var descriptor = new PropertyDescriptor
            {
                PropertyName = propertyName,
                IsKey = isKey,
                Mandatory = mandatory,
                Order = this.Properties.Count,
                PropertyDomainInfo = new PropertyDomainInfo
                {
                    GEType = FormatTypeEnum.Integer,
                    MaxLength = maxLength,
                    RangeName = rangeName
                },
                PropertyDBMapDescriptor = new PropertyDBMapDescriptor
                {
                    TableName = this.EntityName,
                    FieldName = propertyName,
                    DbTypeName = "int"
                }
            };

            this.Properties.Add(descriptor);
            return descriptor;
        }

        /// <summary>
        /// Adds the concurrency strategy property descriptor.
        /// </summary>
        /// <param name="propertyName">Name of the property.</param>
        /// <param name="isKey">if set to <c>true</c> [is key].</param>
        /// <param name="mandatory">if set to <c>true</c> [mandatory].</param>
        public PropertyDescriptor AddConcurrencyStrategyPropertyDescriptor(string propertyName, bool isKey, bool mandatory)
        {
            var descriptor = new PropertyDescriptor
            {
                PropertyName = propertyName,
                IsKey = isKey,
                Mandatory = mandatory,
                Order = this.Properties.Count,
                ConcurencyStrategy = OptimisticConcurrencyStrategy.Timestamp,
                PropertyDomainInfo = new PropertyDomainInfo
                {
                    SystemTypeName = typeof(byte[]).FullName,
                },
                PropertyDBMapDescriptor = new PropertyDBMapDescriptor
                {
                    TableName = this.EntityName,
                    FieldName = propertyName,
                    DbTypeName = "timestamp"
                }
            };

            this.Properties.Add(descriptor);
            return descriptor;
        }

        /// <summary>
        /// Aggiunge un'entità all'Aggregato corrente
        /// </summary>
        /// <param name="dependentEntity">Entità da aggiungere</param>
        /// <param name="principalNavigationPropertyName">Proprietà da inserire nell'entità target</param>
        /// <param name="dependentNavigationPropertyName">Proprietà da inserire nell'entità corrente</param>
        public RelationDescriptor AddInternalEntity(EntityDescriptor dependentEntity, string principalNavigationPropertyName, string dependentNavigationPropertyName)
        {
            var relationDescriptor = new RelationDescriptor
            {
                PrincipalEntityDescriptor = this,
                DependentEntityDescriptor = dependentEntity,
                RelationName = this.EntityName + "_" + dependentEntity.EntityName,
                PrincipalMultiplicity = "1",
                DependentMultiplicity = "*",
                PrincipalNavigationPropertyName = principalNavigationPropertyName,
                DependentNavigationPropertyName = dependentNavigationPropertyName,
                PrincipalAssociationProperties = new PropertyDescriptorCollection(),
                DependentAssociationProperties = new PropertyDescriptorCollection(),
                Descriptions = new Descriptions()
            };

            // Piene delle chiavi
            foreach (var property in this.Properties.Where<PropertyDescriptor>(P => P.IsKey).OrderBy(P => P.Order))
            {
                relationDescriptor.PrincipalAssociationProperties.Add(property);
            }

            foreach (var property in dependentEntity.Properties.Where<PropertyDescriptor>(P => P.IsKey).OrderBy(P => P.Order))
            {
                relationDescriptor.DependentAssociationProperties.Add(property);
            }

            this.InternalRelations.Add(relationDescriptor);
            return relationDescriptor;
        }

        /// <summary>
        /// Aggiunge un'entità all'Aggregato corrente
        /// </summary>
        /// <param name="dependentEntity">Entità da aggiungere</param>
        /// <param name="externalRelationName">Nome della relazione</param>
        /// <param name="principalNavigationPropertyName">Proprietà da inserire nell'entità target</param>
        /// <param name="masterRelationProperties">Property della cardinalità</param>
        public RelationDescriptor AddExternalEntity(EntityDescriptor dependentEntity, string externalRelationName, string principalNavigationPropertyName, PropertyDescriptorCollection masterRelationProperties)
        {
            var relationDescriptor = new RelationDescriptor
            {
                PrincipalEntityDescriptor = this,
                DependentEntityDescriptor = dependentEntity,
                RelationName = externalRelationName,
                PrincipalMultiplicity = "01",
                DependentMultiplicity = "*",
                PrincipalNavigationPropertyName = principalNavigationPropertyName,
                PrincipalAssociationProperties = new PropertyDescriptorCollection(),
                DependentAssociationProperties = new PropertyDescriptorCollection(),
                Descriptions = new Descriptions()
            };

            // Piene delle chiavi
            relationDescriptor.PrincipalAssociationProperties = masterRelationProperties;

            foreach (var property in dependentEntity.Properties.Where<PropertyDescriptor>(P => P.IsKey).OrderBy(P => P.Order))
            {
                relationDescriptor.DependentAssociationProperties.Add(property);
            }

            this.ExternalRelations.Add(relationDescriptor);
            return relationDescriptor;
        }

        /// <summary>
        /// Gets a value indicating whether is stato attuale supported.
        /// </summary>
        /// <value>
        /// <c>true</c> if is stato attuale supported; otherwise, <c>false</c>.
        /// </value>
        public bool IsStatoAttualeSupported
        {
            get
            {
                return this.InternalRelations.Any<RelationDescriptor>(r => string.Equals("StatoAttualeCO", r.DependentEntityDescriptor.EntityName));
            }
        }

        /// <summary>
        /// Gets a value indicating whether is attributi estesi supported.
        /// </summary>
        /// <value>
        /// <c>true</c> if is attributi estesi supported; otherwise, <c>false</c>.
        /// </value>
        public bool IsAttributiEstesiSupported
        {
            get
            {
                return this.InternalRelations.Any<RelationDescriptor>(r => string.Equals("AttributiEstesiValoriCO", r.DependentEntityDescriptor.EntityName));
            }
        }

        /// <summary>
        /// Gets a value indicating whether [is DMS supported].
        /// </summary>
        /// <value>
        ///   <c>true</c> if [is DMS supported]; otherwise, <c>false</c>.
        /// </value>
        public bool IsDMSSupported
        {
            get
            {
                return this.InternalRelations.Any<RelationDescriptor>(r => string.Equals("PubblicazioneAttualeCO", r.DependentEntityDescriptor.EntityName));
            }
        }

        #region IValidatableObject Members

        /// <summary>
        /// Validates the specified validation context.
        /// </summary>
        /// <param name="validationContext">The validation context.</param>
        /// <returns>The list of validation errors.</returns>
        public IEnumerable<ValidationResult> Validate(ValidationContext validationContext)
        {
            List<ValidationResult> validationResults = new List<ValidationResult>();

            //// Validazione duplicate property name
            var propertyDuplicate = from p in this.Properties.Select<PropertyDescriptor, string>(P => P.PropertyName)
                                          .Concat(this.InternalRelations.Select<RelationDescriptor, string>(I => I.PrincipalNavigationPropertyName))
                                          .Concat(this.ExternalRelations.Select<RelationDescriptor, string>(X => X.PrincipalNavigationPropertyName))
                                    group p by p into g
                                    where g.Count() > 1
                                    select g.Key;

            foreach (var d in propertyDuplicate)
            {
                validationResults.Add(new DescriptorValidationResult(
                    MessageCodes.DuplicatedProperty, 
                    false, 
                    validationContext.MemberName, 
                    validationContext.ObjectType.Name, 
                    DescriptorValidation.ComposeErrorMessage(
                        validationContext,
                        (long)MessageCodes.DuplicatedProperty,
                        new[] { d })));
            }

            //// Validazione duplicate field name
            var fieldDuplicate = from fieldName in this.Properties
                                 .Where<PropertyDescriptor>(P => P.PropertyDBMapDescriptor != null)
                                 .Select(P => P.PropertyDBMapDescriptor.FieldName) 
                                    group fieldName by fieldName into g
                                       where g.Count() > 1
                                       select g.Key;

            foreach (var d in fieldDuplicate)
            {
                validationResults.Add(new DescriptorValidationResult(
                    MessageCodes.AmbiguousMapping,
                    false, 
                    validationContext.MemberName, 
                    validationContext.ObjectType.Name,
                    DescriptorValidation.ComposeErrorMessage(
                        validationContext,
                        (long)MessageCodes.AmbiguousMapping,
                        new[] { d })));
            }

            if ((this.TPHPropertyDescriptor != null && this.HierarchyType != HierarchyType.TPH) 
                 || (this.TPHPropertyDescriptor == null && this.HierarchyType == HierarchyType.TPH)
                 || (this.TPHPropertyDescriptor != null && this.TPHDiscriminatorValue == null)
                 || (this.TPHPropertyDescriptor == null && this.TPHDiscriminatorValue != null))
            {
                validationResults.Add(
                    new DescriptorValidationResult(
                        MessageCodes.InvalidTPHInheritance,
                        false, 
                        validationContext.MemberName,
                        validationContext.ObjectType.Name,
                        DescriptorValidation.ComposeErrorMessage(
                            validationContext,
                            (long)MessageCodes.InvalidTPHInheritance, 
                            new[] { 
                                Convert.ToString(this.HierarchyType),
                                this.TPHPropertyDescriptor == null ? string.Empty : this.TPHPropertyDescriptor.PropertyName,
                                this.TPHDiscriminatorValue
                            })));
            }
            else if (this.HierarchyType == Descriptors.HierarchyType.TPH && this.TPHPropertyDescriptor.PropertyDomainInfo.GEType != FormatTypeEnum.String)
            {
                validationResults.Add(
                    new DescriptorValidationResult(
                        MessageCodes.InvalidTPHPropertyType,
                        false,
                        validationContext.MemberName,
                        validationContext.ObjectType.Name,
                        DescriptorValidation.ComposeErrorMessage(
                            validationContext,
                            (long)MessageCodes.InvalidTPHPropertyType, 
                            new string[] { })));
            }

            return validationResults;
        }

        #endregion
    }
}
