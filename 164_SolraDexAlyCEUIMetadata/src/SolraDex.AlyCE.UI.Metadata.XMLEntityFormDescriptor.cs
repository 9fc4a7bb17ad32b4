/*
 * Builds a form descriptor from XML that is tied to one root entity. After the base parsing, Init
 * reads the form's rootEntityName attribute, looks up that entity's descriptor through the
 * framework descriptor provider, and uses the entity's description as the caption when the form
 * has none. The resolved EntityDescriptor then drives the later steps: FormInfo stamps its entity
 * name, CreatePropertyDescriptor resolves each widget's entityPropertyPath against it, and
 * ConfigDefaultEntityProperties turns a control's path, or its entityRootName and propertyName
 * attributes, into the entity, property and optional external biz handler of a binding. All of
 * these read EntityDescriptor, so they rely on Init having run first.
 */
using System;
using System.Linq;
using System.Xml.Linq;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.UI.Common.Descriptors;
using SolraDex.AlyCE.UI.Common.Descriptors.Base;
using SolraDex.AlyCE.UI.Common.Descriptors.Bindings;
using SolraDex.AlyCE.UI.Common.Helpers;
using SolraDex.AlyCE.UI.Common.Layouts;
using CommonDescriptors = SolraDex.AlyCE.UI.Common.Descriptors.Base;

namespace SolraDex.AlyCE.UI.Metadata
{
    public class XMLEntityFormDescriptor : XMLFormDescriptor, IEntityFormDescriptor
    {
        #region Properties
        /// <summary>
        /// Assigned only in Init, and only after the lookup has succeeded, so it is either null or
        /// a real descriptor, never a failed lookup.
        /// </summary>
        public IEntityDescriptor EntityDescriptor { get; private set; }
        #endregion Properties

        #region Constructors
        public XMLEntityFormDescriptor(String xml)
            : base(xml)
        { }
        #endregion Constructors

        #region XMLFormDescriptor Private Methods
        protected override void Init(XElement documentRoot)
        {
            // The base runs before the entity checks, so any Caption the base parsing sets is
            // already in place when the fallback below tests it.
            base.Init(documentRoot);

            var rootEntityAttribute = documentRoot.Attribute("rootEntityName");
            if (rootEntityAttribute == null)
            {
                // The formName XAttribute is formatted as a whole: it shows as formName="..." when
                // present and as an empty string when the attribute is absent.
                throw new ArgumentException(string.Format("Attributo mancante rootEntityName nella form {0}",
                                                          documentRoot.Attribute("formName")));
            }
            String rootEntityName = rootEntityAttribute.Value;
            if (string.IsNullOrEmpty(rootEntityName))
            {
                throw new ArgumentException("Attributo vuoto rootEntityName");
            }
            // A null result means the provider knows no entity by that name, and the form is
            // rejected rather than left without an entity.
            IEntityDescriptor entityDescriptor = FrameworkServices.DescriptorProvider.FindDescriptorsFromRootEntityName(rootEntityName);
            if (entityDescriptor == null)
            {
                throw new ArgumentException(string.Format("Descrittore non trovato per entityname: {0} durante il parsing della form: {1}",
                    rootEntityName, documentRoot.Attribute("formName")));
            }
            EntityDescriptor = entityDescriptor;

            // The entity's description is used only when the XML gave no caption, or an empty one;
            // an explicit caption always wins.
            if (string.IsNullOrEmpty(Caption))
            {
                string caption = EntityDescriptor.Descriptions.Description;
                Caption = caption;
            }
        }

        /// <summary>
        /// Imposta EntityName sull'info.
        /// </summary>
        public override FormDescriptorInfo FormInfo                     
        {
            get
            {
                // EntityDescriptor must already be set by Init; the entity name is written onto
                // the info object the base returns.
                FormDescriptorInfo formInfo = base.FormInfo;
                formInfo.EntityName = EntityDescriptor.EntityName;
                return formInfo;
            }
        }

        protected override IPropertyDescriptor CreatePropertyDescriptor(XElement xElement)
        {
            // Null is rejected with an ArgumentException, not an ArgumentNullException.
            if (xElement == null)
            {
                throw new ArgumentException("xElement");
            }

            var eppAttribute = xElement.Attribute("entityPropertyPath");
            // Elements without entityPropertyPath are not bound to the entity, so they get no
            // property descriptor and no log message.
            if (eppAttribute == null)
            {
                return null;
            }

            // The path is resolved relative to the form's root entity, so for example
            // "Customer.Name" walks from EntityDescriptor through Customer.
            IPropertyDescriptor propertyDescriptor = Common.Helpers.Metadata.GetDescriptor(EntityDescriptor, eppAttribute.Value);

            // An element with no type attribute is treated as not being a TMSButton, so a property
            // descriptor that fails to resolve on it is not logged.
            if (propertyDescriptor == null && "TMSButton".Equals((string)xElement.Attribute("type")))
            {
                var message = String.Format("Descrittore non trovato per il widget: {0}", xElement.Attribute("id"));
                ControlDescriptor.Logger.Debug(message);
            }

            return propertyDescriptor;
        }

        /// <summary>
        /// Nella EntityForm per definire una "value" o una "selectableValue" ci vanno le seguenti coppie
        /// di attributi che vanno usate in un certo e preciso ordine se presenti nel descrittore XML:
        /// 
        /// a) entityPropertyPath="..."
        /// b) entityRootName="..." 
        /// c) propertyName="..."
        /// 
        /// Se esiste nel descrittore XML l'attributo "entityPropertyPath" vanno ignorati gli attributi "entityRootName" 
        /// e "propertyName". Se invece non esiste l'attributo "entityPropertyPath" nel descrittore XML si usano
        /// i valori degli attributi "entityRootName" e "propertyName"
        /// </summary>
        protected override void ConfigDefaultEntityProperties(BaseEntityPropertyBindingConfigDescriptor bindingDescriptor,
                                       CommonDescriptors.ControlDescriptor controlDescriptor,
                                       XAttribute entityRootNameAttribute,
                                       XAttribute propertyNameAttribute)
        {
            // The path is taken from the already parsed control descriptor, not from an XML
            // attribute; the two attributes passed in are only the fallback.
            var epp = controlDescriptor.EntityPropertyPath;
            string entityRootName = null;
            string propertyName = null;
            string externalBizHandlerName = null; // puo' essere null

            if (!string.IsNullOrEmpty(epp))
            {
                string[] eppParts = epp.Split(new[] { '.' });
                IEntityDescriptor entityDescriptor;
                // With more than one segment, the path is walked to find the entity that owns the
                // last segment. For example, "Customer.Address.City" resolves to the Address
                // entity with propertyName "City". A single segment such as "Name" stays on the
                // form's root entity.
                if (eppParts.Length>1)
                {
                    Common.Helpers.Metadata.EPPInfo eppInfo;
                    // Only the text after the first '|' is walked, and it is walked with no
                    // starting entity. For example, "X|Order.Date" walks ["Order","Date"].
                    if(epp.Contains('|'))
                    {
                        //E' ridefinita la root
                        eppParts  = epp.Split('|')[1].Split(new[] { '.' });
                        eppInfo = Common.Helpers.Metadata.GetLastEPPInfo(eppParts, null);
                    }
                    else
                    {
                        eppInfo = Common.Helpers.Metadata.GetLastEPPInfo(eppParts, EntityDescriptor);    
                    }
                    
                    entityDescriptor = eppInfo.Entity;

                    IRelationDescriptor relation = eppInfo.Relation;
                    // The handler comes only from the last relation on the path; it stays null
                    // when there is no relation or the relation has an empty handler name.
                    if (relation != null && !string.IsNullOrEmpty(relation.ExternalBizHandlerName))
                    {
                        externalBizHandlerName = relation.ExternalBizHandlerName;
                        if (ControlDescriptor.Logger.IsDebugEnabled())
                        {
                            ControlDescriptor.Logger.Debug("ExternalBizHandlerName '{0}' defined for relation '{1}'",
                                                  externalBizHandlerName,
                                                  relation.PrincipalNavigationPropertyName);
                        }
                    }
                }
                else
                {
                    entityDescriptor = EntityDescriptor;
                }
               
                entityRootName = entityDescriptor.EntityName;
                propertyName = eppParts[eppParts.Length - 1];
            }

            // A name derived from the path always takes precedence. The attribute is used only
            // when the path yields nothing, and if neither source gives a name the binding is
            // rejected.
            if (entityRootNameAttribute == null && string.IsNullOrEmpty(entityRootName))
            {
                throw new ArgumentException("'entityPropertyPath' and attribute 'entityRootName' missing", "entityRootNameAttribute");
            }
            if (entityRootNameAttribute != null)
            {
                if (string.IsNullOrEmpty(entityRootName))
                {
                    if (string.IsNullOrEmpty(entityRootNameAttribute.Value))
                    {
                        throw new ArgumentException("'entityPropertyPath' and attribute 'entityRootName' empty", "entityRootNameAttribute");
                    }
                    entityRootName = entityRootNameAttribute.Value;
                }
                else if (ControlDescriptor.Logger.IsWarnEnabled())
                {
                    ControlDescriptor.Logger.Warn("ATTENZIONE: specificata entityRootName per la proprietà {0} con entityPropertyPath {1}; quest'ultima verrà ignorata", bindingDescriptor, epp);
                }
            }

            // Same precedence as for entityRootName: the path comes first, then the attribute, and
            // the binding fails if both are missing or empty.
            if (propertyNameAttribute == null && string.IsNullOrEmpty(propertyName))
            {
                throw new ArgumentException("entityPropertyPath and attribute 'propertyName' missing", "propertyNameAttribute");
            }
            if (propertyNameAttribute != null)
            {
                if (string.IsNullOrEmpty(propertyName))
                {
                    if (string.IsNullOrEmpty(propertyNameAttribute.Value))
                    {
                        throw new ArgumentException("entityPropertyPath and attribute 'propertyName' empty", "propertyNameAttribute");
                    }
                    propertyName = propertyNameAttribute.Value;
                }
                else if (ControlDescriptor.Logger.IsWarnEnabled())
                {
                    ControlDescriptor.Logger.Warn("ATTENZIONE: specificata propertyName per la proprietà {0} con entityPropertyPath {1}; quest'ultima verrà ignorata", bindingDescriptor, epp);
                }
            }

            // All three values are always written, so a binding without a handler on its path ends
            // up with ExternalBizHandlerName set to null.
            bindingDescriptor.EntityRootName = entityRootName;
            bindingDescriptor.PropertyName = propertyName;
            bindingDescriptor.ExternalBizHandlerName = externalBizHandlerName;
        }
        #endregion XMLFormDescriptor Private Methods

        #region IFormDescriptor
        /// <summary>
        /// Explicit interface implementation that exposes the base LayoutInfo through
        /// IFormDescriptor as an ILayoutInfo.
        /// </summary>
        ILayoutInfo IFormDescriptor.LayoutInfo
        {
            get { return LayoutInfo; }
        }

        #endregion IFormDescriptor
    }
}
