/*
 * Copies the extended attributes of an entity or a DTO in either direction through a common
 * IExtensionWrapper. Derived resolvers run one sequence: wrap source and target with GetExtension,
 * pick the extension descriptor with GetAttributiEstesiEntityDescriptor, then call
 * UpdateProperties, UpdateInternals and UpdateExternals. DTOAdapter wraps the DTO-side
 * ExtensionInfo and EntityAdapter wraps the entity-side IExtension, so the update methods never
 * know which side they read or write. Plain values are copied by property name. External relations
 * are converted by finding an AutoMapper type map whose destination type name leads to a
 * registered IManager, which then maps the related object.
 */
namespace SolraDex.FenriVia.CO_Extendibility.Resolvers
{
    using System;
    using System.Collections.Generic;
    using System.Linq;

    using AutoMapper;

    using Newtonsoft.Json.Linq;

    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.IoC;
    using SolraDex.AlyCE.MetaData.Descriptors;
    using SolraDex.AlyCE.Services;
    using SolraDex.AlyCE.Services.Common;
    using SolraDex.AlyCE.Services.Common.DTO;
    using SolraDex.AlyCE.Shared.Diagnostics;
    using SolraDex.AlyCE.Shared.IoC;

    /// <summary>
    /// Risolve il valore nei due sensi di marcia
    /// </summary>
    public abstract class BaseAttributiEstesiResolver
    {
        #region fields

        /// <summary>
        /// Shared by every derived resolver; each log call is guarded by the matching Is...Enabled
        /// check, so the Debug, Warn or Error call is skipped when that level is off.
        /// </summary>
        protected static readonly ILogManager Logger = FrameworkServices.Logger;

        #endregion

        /// <summary>
        /// Looks up the manager for a type map by name: the destination type name minus its last
        /// five characters is the IoC registration key for IManager. Returns true only for a
        /// non-null manager. A null result or an IoCResolutionException both log a warning and
        /// return false, while other exceptions propagate.
        /// </summary>
        private static bool TryGetManager(AutoMapper.TypeMap typeMap, out IManager manager)
        {
            if (typeMap == null)
            {
                throw new ArgumentNullException("typeMap");
            }

            var dtoType = typeMap.DestinationType;
            var dtoName = dtoType.Name;
            // Example: a destination type named "OrdineModel" (11 characters) gives 6, so the key
            // is "Ordine". A name shorter than five characters makes Substring throw
            // ArgumentOutOfRangeException.
            int dtoNameBfr = dtoName.Length - 5;
            var resourceName = dtoName.Substring(0, dtoNameBfr);

            if (Logger.IsDebugEnabled())
            {
                Logger.Debug("BaseAttributiEstesiResolver.GetManager: dtoName='{0}', resourceName='{1}'", dtoName, resourceName);
            }

            try
            {
                IIoCContainer container;
                container = IoCContainer.Instance;
                manager = (IManager)container.Resolve(typeof(IManager), resourceName);
                if (manager != null)
                {
                    return true;
                }

                var wm = string.Format("manager not found for resource: '{0}'", resourceName);
                if (Logger.IsWarnEnabled())
                {
                    Logger.Warn(wm);
                }

                return false;
            }
            catch (IoCResolutionException ex)
            {
                var wm = string.Format("manager not found for resource: '{0}' => ex '{1}'", resourceName, ex);
                if (Logger.IsWarnEnabled())
                {
                    Logger.Warn(wm);
                }

                // The out parameter must be assigned on this path too; UpdateExternals tests it
                // for null to decide whether any map succeeded.
                manager = null;
                return false;
            }
        }

        /// <summary>
        /// DTO side: returns null when the DTO carries no ExtensionData, which the resolvers treat
        /// as nothing to map.
        /// </summary>
        protected static IExtensionWrapper GetExtension(BaseDTO dto)
        {
            if (dto == null)
            {
                throw new ArgumentNullException("dto");
            }

            var extension = dto.ExtensionData;
            if (extension != null)
            {
                return GetExtension(extension);
            }

            return null;
        }

        protected static IExtensionWrapper GetExtension(ExtensionInfo info)
        {
            if (info == null)
            {
                throw new ArgumentNullException("info");
            }

            return new DTOAdapter(info);
        }

        /// <summary>
        /// Entity side: the entity must implement IWithExtensionRoot, or an
        /// InvalidOperationException is thrown after logging. An entity whose ExtensionInfo is
        /// still null yields null rather than an empty wrapper.
        /// </summary>
        protected static IExtensionWrapper GetExtension(BaseEntity entity)
        {
            if (entity == null)
            {
                throw new ArgumentNullException("entity");
            }

            var attributiEstesiRoot = entity as IWithExtensionRoot;
            if (attributiEstesiRoot == null)
            {
                var errore = string.Format("Invalid mapping: entity '{0}' should implement IWithExtensionRoot", entity.GetType().Name);
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error("ExtensionDataResolver.Resolve => {0}", errore);
                }

                throw new InvalidOperationException(errore);
            }

            var info = attributiEstesiRoot.ExtensionInfo;
            if (info != null)
            {
                return GetExtension(info);
            }

            return null;
        }

        protected static IExtensionWrapper GetExtension(IExtension info)
        {
            if (info == null)
            {
                throw new ArgumentNullException("info");
            }

            return new EntityAdapter(info);
        }

        /// <summary>
        /// Chooses the descriptor whose property list and relations drive the copy: the dependent
        /// descriptor of the entity's free-extension internal relation. Single throws
        /// InvalidOperationException unless exactly one relation matches.
        /// </summary>
        protected static IEntityDescriptor GetAttributiEstesiEntityDescriptor(BaseEntity entity)
        {
            // NB: attributi estesi possono dipendere da valori all'interno dell'entità
            IEntityDescriptor entityDescr = entity.CurrentEntityDescriptor;

            IRelationDescriptor fre;
            if (string.Equals("ClienteFornitoreMG", entity.CurrentEntityDescriptor.EntityName))
            {
                // 0 - Cliente
                // 1 - Fornitore
                // 2 - Cliente/Fornitore
                var tipoEntity = Convert.ToDecimal(entity.GetPropertyValue("TipoCf"));
                // Trace: TipoCf 0 gives tipo 2; TipoCf 1 or 2 gives tipo 3. The free-extension
                // relation whose dependent descriptor has that ExtendedAttributesType is then
                // taken.
                var tipo = tipoEntity == 0 ? 2 : 3;

                fre = entityDescr.InternalRelations.Single(rel => rel.IsFreeExtension && rel.DependentEntityDescriptor.ExtendedAttributesType.Value == tipo);
            }
            else
            {
                fre = entityDescr.InternalRelations.Single(rel => rel.IsFreeExtension);
            }

            return fre.DependentEntityDescriptor;
        }

        /// <summary>
        /// The descriptor, not the source, decides which keys are copied. Every described property
        /// is read from src and written to dst under the same name, so a property missing in src is
        /// still written with whatever GetVal returns for it.
        /// </summary>
        protected static void UpdateProperties(IEntityDescriptor descriptor, IExtensionWrapper src, IExtensionWrapper dst)
        {
            if (descriptor == null)
            {
                throw new ArgumentNullException("descriptor");
            }

            if (src == null)
            {
                throw new ArgumentNullException("src");
            }

            if (dst == null)
            {
                throw new ArgumentNullException("dst");
            }

            var properties = descriptor.Properties;
            foreach (var propertyDescriptor in properties)
            {
                string propName;
                object propVal;
                propName = propertyDescriptor.PropertyName;
                propVal = src.GetVal(propName);
                dst.SetVal(propName, propVal);
            }
        }

        protected static void UpdateInternals(IEntityDescriptor descriptor, IExtensionWrapper src, IExtensionWrapper dst)
        {
            if (descriptor == null)
            {
                throw new ArgumentNullException("descriptor");
            }

            if (src == null)
            {
                throw new ArgumentNullException("src");
            }

            if (dst == null)
            {
                throw new ArgumentNullException("dst");
            }

            var internalRelations = descriptor.InternalRelations;
        }

        /// <summary>
        /// Handles one-to-one external relations. For each relation of the descriptor, a null
        /// source value clears the target. Otherwise the related type's AutoMapper maps are
        /// searched for one whose manager resolves, and that manager converts the value. With
        /// entityToDTO true, src holds JSON objects to turn into entities; with false, src holds
        /// entities to turn into DTOs.
        /// </summary>
        protected static void UpdateExternals(IEntityDescriptor descriptor, IExtensionWrapper src, IExtensionWrapper dst, BaseEntity rootEntity, bool entityToDTO)
        {
            if (descriptor == null)
            {
                throw new ArgumentNullException("descriptor");
            }

            if (src == null)
            {
                throw new ArgumentNullException("src");
            }

            if (dst == null)
            {
                throw new ArgumentNullException("dst");
            }

            if (rootEntity == null)
            {
                throw new ArgumentNullException("rootEntity");
            }

            var extRelations = descriptor.ExternalRelations;
            foreach (var rel in extRelations)
            {
                // gestione oggetti 1 a 1
                string relName;
                object relVal;
                relName = rel.RelationName;
                relVal = src.GetRel(relName);
                if (relVal == null)
                {
                    // Clearing keeps the target in step with a source that no longer has the
                    // related object.
                    dst.SetRel(relName, null);
                    continue;
                }

                // The related CLR type is resolved from the dependent descriptor's activation
                // info, and only maps whose SourceType equals it are candidates.
                var type = rel.DependentEntityDescriptor.TypeInfoDescriptor.Activation.ResolveType();

                AutoMapper.TypeMap[] allMappings = Mapper.Configuration.GetAllTypeMaps();
                // Candidates are tried in the order GetAllTypeMaps returns them; the first whose
                // manager resolves wins and later ones are not checked.
                List<AutoMapper.TypeMap> matchingMappings = allMappings.Where(map => map.SourceType == type).ToList();
                IManager validManager = null;
                AutoMapper.TypeMap validMap = null;
                foreach (AutoMapper.TypeMap currMapWithTypeMatch in matchingMappings)
                {
                    var isTypeMapOK = TryGetManager(currMapWithTypeMatch, out validManager);
                    if (isTypeMapOK)
                    {
                        if (Logger.IsDebugEnabled())
                        {
                            Logger.Debug("BaseAttributiEstesiResolver.UpdateExternals => valid mapping for entity '{0}'; typeMap '{1}-{2}'", type.Name, currMapWithTypeMatch.SourceType, currMapWithTypeMatch.DestinationType);
                        }

                        validMap = currMapWithTypeMatch;
                        break;
                    }
                    else
                    {
                        if (Logger.IsWarnEnabled())
                        {
                            Logger.Warn("BaseAttributiEstesiResolver.UpdateExternals => mapping NOT VALID for entity '{0}'; typeMap '{1}-{2}'", type.Name, currMapWithTypeMatch.SourceType, currMapWithTypeMatch.DestinationType);
                        }
                    }
                }

                // With no usable manager the relation is skipped, and dst keeps its previous value
                // for it.
                if (validManager == null)
                {
                    if (Logger.IsWarnEnabled())
                    {
                        Logger.Warn("BaseAttributiEstesiResolver.UpdateExternals => mapper NOT FOUND for entity '{0}'; relation '{1}' ignored", type.Name, relName);
                    }

                    continue;
                }
                else
                {
                    if (Logger.IsDebugEnabled())
                    {
                        Logger.Debug("BaseAttributiEstesiResolver.UpdateExternals => mapper found for entity '{0}'; relation '{1}' ignored", type.Name, relName);
                    }
                }

                object val;
                if (entityToDTO)
                {
                    // NOTA BENE : si usa il DTO dell'entità root (il DTO corrispondente viene risolto nella extension di testata, non a livello di colonna)
                    var rootExtension = GetExtension(rootEntity);

                    // alias della foreign key che deve usare il parser di dto to Entity (dto.ExtensionData.Parent = "AnagraficaClientiMG")
                    var native = (IEntity)rootExtension.GetRel(relName);
                    var item = (JObject)relVal;

                    // NB: ANOMALIA DI MAPPATURA
                    // entity $AnagClienteMG:IdCliF => extra
                    // entity $AnagFornitoreMG:IdFornit => extra
                    var dto = (IDTO)item.ToObject(validMap.DestinationType);
                    val = validManager.MapEntity(dto, native);
                }
                else
                {
                    var entity = (IEntity)relVal;
                    // Entity-to-DTO direction: the manager maps the related entity to a DTO, with
                    // no existing DTO passed in.
                    val = validManager.MapDTO(entity);
                }

                // The converted value replaces the target relation; EntityAdapter requires it to
                // be a BaseEntity.
                dst.SetRel(relName, val);
            }
        }

        /// <summary>
        /// Wraps the DTO-side ExtensionInfo. Values and relations share its key/value store, and a
        /// null or empty key reads as null and writes nothing.
        /// </summary>
        private class DTOAdapter : IExtensionWrapper
        {
            #region fields

            private readonly ExtensionInfo _extension;

            #endregion

            public DTOAdapter(ExtensionInfo extension)
            {
                if (extension == null)
                {
                    throw new ArgumentNullException("extension");
                }

                _extension = extension;
            }

            #region IExtensionWrapper implementation

            public object GetVal(string key)
            {
                if (string.IsNullOrEmpty(key))
                {
                    return null;
                }

                return _extension[key];
            }

            public void SetVal(string key, object val)
            {
                if (string.IsNullOrEmpty(key))
                {
                    return;
                }

                _extension[key] = val;
            }

            public object GetRel(string key)
            {
                if (string.IsNullOrEmpty(key))
                {
                    return null;
                }

                // Only entries whose value is a JObject count as relations, so a key holding a
                // plain value is not returned by GetRel even though GetVal would return it.
                var values = (from p in _extension
                              where p.Value is Newtonsoft.Json.Linq.JObject
                              select p).ToArray();
                var item = values.SingleOrDefault(p => string.Equals(key, p.Key));

                return item.Value;
            }

            public void SetRel(string key, object val)
            {
                if (string.IsNullOrEmpty(key))
                {
                    return;
                }

                // Relations are written with the same indexer as plain values, so a relation
                // replaces any value stored under the same key.
                _extension[key] = val;
            }

            #endregion
        }

        /// <summary>
        /// Wraps the entity-side IExtension: plain values go through its indexer, relations through
        /// its separate Externals collection.
        /// </summary>
        private class EntityAdapter : IExtensionWrapper
        {
            #region fields

            private readonly IExtension _extension;

            #endregion

            public EntityAdapter(IExtension extension)
            {
                if (extension == null)
                {
                    throw new ArgumentNullException("extension");
                }

                _extension = extension;
            }

            #region IExtensionWrapper implementation

            public void SetVal(string key, object val)
            {
                if (string.IsNullOrEmpty(key))
                {
                    return;
                }

                _extension[key] = val;
            }

            public object GetVal(string key)
            {
                if (string.IsNullOrEmpty(key))
                {
                    return null;
                }

                return _extension[key];
            }

            public object GetRel(string key)
            {
                if (string.IsNullOrEmpty(key))
                {
                    return null;
                }

                var rel = _extension.Externals;
                var item = rel.SingleOrDefault(p => string.Equals(key, p.Key));
                return item.Value;
            }

            public void SetRel(string key, object val)
            {
                if (string.IsNullOrEmpty(key))
                {
                    return;
                }

                var rel = _extension.Externals;
                // The cast accepts null but throws InvalidCastException for any object that is not
                // a BaseEntity.
                rel[key] = (BaseEntity)val;
            }

            #endregion
        }
    }
}
