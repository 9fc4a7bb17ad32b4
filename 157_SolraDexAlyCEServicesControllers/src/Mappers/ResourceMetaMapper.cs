using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Linq;
using System.Reflection;
using SolraDex.AlyCE.Common.Helpers;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.MetaData.DescriptorsProvider;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.DTO;
using SolraDex.AlyCE.Services.Common.Resolvers;
using SolraDex.AlyCE.Services.Controllers.Helpers;
using SolraDex.AlyCE.Services.Managers;
using Swagger.ObjectModel;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.AlyCE.Services.Controllers.Mappers
{
    /// <summary>
    /// Mapper per i <see cref="ResourceMetaDTO"/>;
    /// </summary>
    internal class ResourceMetaMapper : IResourceMetaMapper
    {
        #region Protected

        /// <summary>
        /// Logger.
        /// </summary>
        protected static readonly ILogManager Logger = FrameworkServices.FwLogger;

        #endregion

        #region Private

        /// <summary>
        /// Risolutore.
        /// </summary>
        private readonly IResourceManagerResolver _resolver;

        /// <summary>
        /// Descrittori.
        /// </summary>
        private static readonly IDescriptorProvider Provider = FrameworkServices.DescriptorProvider;

        #endregion

        #region Constructors

        /// <summary>
        /// Inizializza una nuova istanza di <see cref="ResourceMetaMapper"/>.
        /// </summary>
        /// <param name="resolver">Resolver</param>
        internal ResourceMetaMapper(IResourceManagerResolver resolver)
        {
            // A resolver is required because relation mapping looks up every resource manager that
            // exposes the related entity.
            if (resolver == null) throw new ArgumentNullException("resolver");
            _resolver = resolver;
        }
        #endregion

        /// <summary>
        /// Estrae il tipo del dto e dell'eventuale tipo interno da un manager.
        /// </summary>
        /// <param name="manager">Manager</param>
        /// <param name="internalDtoDtype">Tipo dto interno</param>
        /// <returns>Tipo</returns>
        private static Type GetDTOType(IManager manager, out Type internalDtoDtype)
        {
            if (manager == null) throw new ArgumentNullException("manager");

            // #9236. Se il manager trovato e' un derivato di BaseInternalManager, allora significa
            // che e' un sottomanager e quindi il tipo del DTO va preso dal secondo argomento generico.
            bool isInternal = false;
            // Walks up the manager's base types until it reaches either BaseManager<> or
            // BaseInternalManager<,,>. The first of the two found wins.
            Type foundType = manager.GetType();
            while (foundType != null)
            {
                if (foundType.IsGenericType)
                {
                    Type genericDefinition = foundType.GetGenericTypeDefinition();
                    if (genericDefinition == typeof (BaseManager<>))
                    {
                        break;
                    }
                    if (genericDefinition == typeof(BaseInternalManager<,,>))
                    {
                        isInternal = true;
                        break;
                    }
                }
                foundType = foundType.BaseType;
            }
            
            // These checks exist only in debug builds. In a release build, a manager that derives
            // from neither base reaches the next line with a null type.
            Debug.Assert(foundType != null, "baseManagerType != null");
            Debug.Assert(foundType.IsGenericType, "baseManagerType.IsGenericType");

            Type[] genericArguments = foundType.GetGenericArguments();
            Debug.Assert(genericArguments.Length > 0, "genericArguments.Length > 0");

            if (Logger.IsDebugEnabled()) Logger.Debug("Found DTOType from generic args of type '{0}'", foundType);
            // The first generic argument is always the DTO type. For an internal manager, the
            // second argument is the internal DTO type. Otherwise the out value is null.
            var result = genericArguments[0];
            internalDtoDtype = isInternal ? genericArguments[1] : null;
            return result;
        }

        #region IResourceMetaMapper

        /// <summary>
        /// Mappatura del manager specificato.
        /// </summary>
        /// <param name="params">Parametri di mappatura</param>
        ResourceMetaDTO IResourceMetaMapper.Map(ResourceMetaMapperParams @params)
        {
            if (@params == null) throw new ArgumentNullException("params");

            var manager = @params.Manager;
            var resourceName = manager.ResourceName;
            var isXmlRequest = @params.IsXmlRequest;

            // Tipo dto del manager
            Type internalDtoDtype;
            var dtoType = GetDTOType(manager, out internalDtoDtype);
            Debug.Assert(dtoType != null, "dtoType != null");

            // Entita principale
            string rootEntityName = manager.RootEntityName;
            // The descriptor comes from the manager's root entity, not from the DTO type. The two
            // are matched by property name later on.
            var descriptor = Provider.FindDescriptorsFromEntityName(rootEntityName);
            Debug.Assert(descriptor != null, "descriptor != null");

            // Only the root call asks for relations. Nested calls pass whether the relation is
            // internal, so relations are expanded just one level below an external one.
            var result = InternalMap(dtoType, descriptor, true, isXmlRequest);
            if (internalDtoDtype != null)
            {
                // Records the internal DTO type's name in the extension data so that clients can
                // tell sub-managers apart.
                var item = new KeyValuePair<string, object>("InternalDtoType", internalDtoDtype.Name);
                result.ExtensionData.Add(item);
            }
            // The resource name is set after mapping, so it replaces whatever name InternalMap
            // produced.
            result.Name = resourceName;
            return result;
        }
        #endregion

        #region Internal mappers

        /// <summary>
        /// Mapping di un dto e di un descrittore.
        /// </summary>
        /// <param name="dtoType">Tipo DTO interno</param>
        /// <param name="descriptor">Descrittore</param>
        /// <param name="fillRelations">Mappatura delle relazioni</param>
        /// <param name="isXmlRequest">True se la request richiede con XML</param>
        /// <returns>DTO mappato</returns>
        private ResourceMetaDTO InternalMap(Type dtoType, IEntityDescriptor descriptor, bool fillRelations, bool isXmlRequest)
        {
            if (dtoType == null) throw new ArgumentNullException("dtoType");
            if (descriptor == null) throw new ArgumentNullException("descriptor");

            // Se l'entita' e' free extension, allora mappo gli attributi definiti nelle relazioni e nelle proprieta' del dizionario.
            if (descriptor.IsFreeExtension) return InternalMapAttributiEstesi(dtoType, descriptor);

            // Elenco delle proprieta' gia mappate
            var mappedNames = new List<string>();
            var result = new ResourceMetaDTO { Type = dtoType.Name, EntityName = descriptor.EntityName };
            // Properties are sorted by name so the output order is stable across calls.
            foreach (var p in descriptor.Properties.OrderBy(p => p.PropertyName))
            {
                // Se la proprieta' e' di relazione allora deve essere gestita in seguito
                string propertyName = p.PropertyName;
                // Navigation properties are skipped here. Otherwise they would appear twice, once
                // as a plain property and again as a relation.
                if (descriptor.InternalRelations.Any(r => string.Equals(propertyName, r.PrincipalNavigationPropertyName)) || 
                    descriptor.ExternalRelations.Any(r => string.Equals(propertyName, r.PrincipalNavigationPropertyName))) continue;

                var info = DTOUtils.GetDTOProperty(dtoType, propertyName);
                // Descriptor properties that have no counterpart on the DTO are left out of the
                // result.
                if (info == null) continue;

                var property = MapProperty(info, p, isXmlRequest);
                result.Properties.Add(property);
                // Names are stored in output casing, camelCase for JSON, so the leftover check
                // below compares like with like.
                mappedNames.Add(property.PropertyName);
            }

            if (fillRelations)
            {
                // Elenco di coppie descrittore-internal
                var pairs = descriptor.InternalRelations.Select(r => new { Descriptor = r, IsInternal = true, IsFreeExtension = r.IsFreeExtension })
                    .Concat(descriptor.ExternalRelations.Select(r => new { Descriptor = r, IsInternal = false, IsFreeExtension = r.IsFreeExtension }));
                // Mappatura di tutte le relazioni
                foreach (var item in pairs.OrderBy(d => d.Descriptor.PrincipalNavigationPropertyName))
                {
                    var relation = item.Descriptor;
                    var relationName = relation.PrincipalNavigationPropertyName;
                    PropertyInfo info;

                    // A free-extension relation has no DTO property of its own. It is exposed
                    // through the DTO's ExtensionData property.
                    if(item.IsFreeExtension)
                    {
                        info = dtoType.GetProperty("ExtensionData");
                    }
                    else
                        info = DTOUtils.GetDTOProperty(dtoType, relationName);

                    // Relations with no matching DTO property are dropped.
                    if (info == null) continue;

                    var isInternal = item.IsInternal;
                    var mappedRelation = MapRelation(info, relation, isInternal, isXmlRequest);
                    result.Relations.Add(mappedRelation);
                    // Records the relation name so that its DTO property is not added again as a
                    // plain property.
                    mappedNames.Add(mappedRelation.RelationName);
                }
            }

            // Tutte le altre proprieta' che non sono state mappate nè come proprieta nè come relazioni
            var properties = dtoType.GetProperties();
            foreach (var p in properties)
            {
                var name = p.Name;
                // Uses the same casing rule as MapProperty. Without it, a JSON request would
                // re-add every property that was already mapped.
                if (!isXmlRequest) name = MetadataHelper.LowerCaseFirstLetter(name);
                if (mappedNames.Contains(name)) continue;

                var mappedProp = MapProperty(p, null, isXmlRequest);
                result.Properties.Add(mappedProp);
                mappedNames.Add(mappedProp.PropertyName);
            }
            return result;
        }

        /// <summary>
        /// Mappatura delle entità con attributi estesi.
        /// </summary>
        /// <param name="dtoType">DTO di riferimento</param>
        /// <param name="descriptor">Descrittore di riferimento</param>
        /// <returns>DTO mappato</returns>
        private static ResourceMetaDTO InternalMapAttributiEstesi(Type dtoType, IEntityDescriptor descriptor)
        {
            if (dtoType == null) throw new ArgumentNullException("dtoType");
            if (descriptor == null) throw new ArgumentNullException("descriptor");
            var result = new ResourceMetaDTO { Type = dtoType.Name, EntityName = descriptor.EntityName };
            // Mappo tutte le proprieta' dell'entità
            foreach (var p in descriptor.Properties)
            {
                var name = p.PropertyName;
                var property = new ResourceMetaPropertyDTO
                {
                    PropertyName = name,
                    PropertyType = p.PropertyDomainInfo.SystemTypeName
                };
                result.Properties.Add(property);
            }
            // Mappo le relazioni esterne.
            foreach (var d in descriptor.ExternalRelations)
            {
                var entityRelation = new ResourceMetaRelationDTO
                {
                    RelationName = d.RelationName,
                    RelationType = d.DependentEntityDescriptor.EntityName,
                    IsExternal = true
                };
                result.Relations.Add(entityRelation);
            }
            // Ritorno il DTO mappato
            return result;
        }

        /// <summary>
        /// Mapping di una proprietà.
        /// </summary>
        /// <param name="propertyInfo">Info della proprietà</param>
        /// <param name="descriptor">Descrittore</param>
        /// <param name="isXmlRequest">True se la request richiede con XML</param>
        /// <returns>Proprietà mappata</returns>
        private ResourceMetaPropertyDTO MapProperty(PropertyInfo propertyInfo, IPropertyDescriptor descriptor, bool isXmlRequest)
        {
            if (propertyInfo == null) throw new ArgumentNullException("propertyInfo");

            string propertyType;
            Type type = propertyInfo.PropertyType;
            if (Primitive.IsPrimitive(type))
            {
                var primitive = Primitive.FromType(type);
                // Gives "type:format" when a format exists and just "type" otherwise. For example,
                // an int gives "integer:int32" and a string gives "string".
                propertyType = string.Format("{0}{1}{2}", primitive.Type, string.IsNullOrEmpty(primitive.Format) ? string.Empty : ":", primitive.Format);
            }
            else
            {
                NullableInfo nullInfo = ReflectionHelper.GetNullableInfo(type);
                // For a non-primitive type, this takes the name of the type that ReflectionHelper
                // reports as the conversion type.
                propertyType = nullInfo.ConversionType.Name;
            }

            var propertyName = propertyInfo.Name;
            if(!isXmlRequest) propertyName = MetadataHelper.LowerCaseFirstLetter(propertyName);
            var result = new ResourceMetaPropertyDTO { PropertyName = propertyName, PropertyType = propertyType };
            // Non è sempre certo che la proprietà cercata sia fra quelle possibili
            if (descriptor == null) return result;

            result.IsKey = descriptor.IsKey;
            result.Mandatory = descriptor.Mandatory;
            result.EntityPropertyName = descriptor.PropertyName;
            result.EntityPropertyType = descriptor.PropertyDomainInfo.SystemTypeName;
            // A range is filled in only for descriptors flagged as range values.
            if (descriptor.IsRangeValue) result.RangeValue = MapRangeValue(descriptor);
            return result;
        }

        /// <summary>
        /// Mappatura di una proprietà con range-value.
        /// </summary>
        /// <param name="descriptor">Descrittore</param>
        /// <returns>Proprietà mappata</returns>
        private ResourceMetaRangeValueDTO MapRangeValue(IPropertyDescriptor descriptor)
        {
            if (descriptor == null) throw new ArgumentNullException("descriptor");

            // Descrittore di dominio
            var domainInfo = descriptor.PropertyDomainInfo;

            // RangeName
            var rangeName = domainInfo.RangeName;
            var resultRangeValue = new ResourceMetaRangeValueDTO { Name = rangeName };

            // AllowedValues and AllowedValuesDescription are parallel lists. The description at
            // index i belongs to the value at index i.
            var rangeValues = Provider.GetRangeValueCollection(rangeName);
            foreach (RangeValueItem rangeValueItem in rangeValues)
            {
                var allowedValue = rangeValueItem.Value;
                resultRangeValue.AllowedValues.Add(allowedValue);
                var allowedValueDescription = rangeValueItem.Description;
                resultRangeValue.AllowedValuesDescription.Add(allowedValueDescription);
            }

            return resultRangeValue;
        }

        /// <summary>
        /// Mapping di una relazione.
        /// </summary>
        /// <param name="propertyInfo">Info della proprietà</param>
        /// <param name="relation">Relazione</param>
        /// <param name="isInternal">True se relazione interna</param>
        /// <param name="isXmlRequest">True se la request richiede con XML</param>
        /// <returns>Relazione mappata</returns>
        private ResourceMetaRelationDTO MapRelation(PropertyInfo propertyInfo, IRelationDescriptor relation, bool isInternal, bool isXmlRequest)
        {
            if (propertyInfo == null) throw new ArgumentNullException("propertyInfo");
            if (relation == null) throw new ArgumentNullException("relation");

            var name = propertyInfo.Name;
            if (!isXmlRequest) name = MetadataHelper.LowerCaseFirstLetter(name);

            var entityTypeName = relation.DependentEntityDescriptor.EntityName;
            var propertyType = propertyInfo.PropertyType;
            var result = new ResourceMetaRelationDTO
            {
                RelationName = name,
                IsExternal = !isInternal,
                RelationType = propertyType.Name,
                EntityRelationName = relation.PrincipalNavigationPropertyName,
                EntityRelationType = entityTypeName,
                Multiplicity = string.Format("{0}:{1}", relation.PrincipalMultiplicity, relation.DependentMultiplicity)
            };

            // Rilevo il tipo appartenente alla relazione, per effettuare queste operazioni se il tipo è IEnumerable o un ARRAY
            Type dtoType;
            // A single-argument generic enumerable such as List<X> maps to X, and an array maps to
            // its element type. Any other type is used as it is, including two-argument generics
            // such as dictionaries.
            if (propertyType.IsGenericType && propertyType.GetGenericArguments().Length == 1 && typeof(System.Collections.IEnumerable).IsAssignableFrom(propertyType))
            {
                Type[] args = propertyType.GetGenericArguments();
                dtoType = args.Single();
            }
            else if (propertyType.IsArray)
            {
                dtoType = propertyType.GetElementType();
            }
            else
                dtoType = propertyType;

            // Se l'entita' viene mappata da piu' managers, allora ognuna di essi viene mappata
            var managers = _resolver.GetResourceManagersForEntityName(entityTypeName);
            // Recursion depth follows isInternal: an internal relation maps its own relations as
            // well, while an external one stops at its own properties.
            var meta = InternalMap(dtoType, relation.DependentEntityDescriptor, isInternal, isXmlRequest);
            // The names are comma-joined, for example "orders,archivedOrders". If no manager is
            // found, the result is an empty string.
            meta.Name = string.Join(",", managers.Select(m => m.ResourceName));
            result.Meta = meta;
            return result;
        }

        #endregion
    }
}
