/*
 * Keeps in-memory copies of metadata descriptors for each tenant: bizs, entities, DTOs,
 * controllers and range-value collections, each kind in its own cache. Every entry is keyed by a
 * string that the nested MemoryRepositoryKey builds from the current session's tenant code and one
 * name, so tenants share the five caches but not entries. Each public or internal operation reads
 * Session.Current.UserConfiguration and returns null, false or nothing when it is null. Adding a
 * biz or a controller replaces the cached root entity or DTO and then walks its relation graph
 * into the entity or DTO cache. Entity and DTO lookups check the owning biz or controller before
 * their own cache.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Common.Configuration;
using SolraDex.AlyCE.Common.Diagnostics;
using SolraDex.AlyCE.MetaData.Descriptors.Services;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.Shared.Cache;
using SolraDex.AlyCE.Shared.Diagnostics;
using SolraDex.AlyCE.Protocol;

namespace SolraDex.AlyCE.MetaData.Descriptors
{
    public class DescriptorMemoryRepository
    {
        /// <summary>
        /// Shared by all instances; the trace messages below are built only when trace logging is
        /// enabled.
        /// </summary>
        protected static readonly ILogManager Logger = CommonLogManager.FrameworkInstance;

        /// <summary>
        /// Each cache holds the entries of every tenant for one descriptor kind; the tenant code is
        /// part of the string key rather than a separate cache.
        /// </summary>
        private readonly ICache<IEntityDescriptor> _fullEntityDescriptorDictionary;
        private readonly ICache<IBizDescriptor> _fullBizDescriptorDictionary;
        private readonly ICache<IDTODescriptor> _fullDTODescriptorDictionary;
        private readonly ICache<IControllerDescriptor> _fullControllerDescriptorDictionary;
        private readonly ICache<RangeValueCollection> _fullRangeValueCollectionDictionary;

        public DescriptorMemoryRepository()
        {
            // The five caches are created once per repository, share the Descriptors configuration
            // target and differ only in name and element type.
            _fullEntityDescriptorDictionary = CacheFactory.Create<IEntityDescriptor>("entitydescriptor memory repository", CacheConfigurationTargets.Descriptors);
            _fullBizDescriptorDictionary = CacheFactory.Create<IBizDescriptor>("bizdescriptor memory repository", CacheConfigurationTargets.Descriptors);
            _fullDTODescriptorDictionary = CacheFactory.Create<IDTODescriptor>("dtodescriptor memory repository", CacheConfigurationTargets.Descriptors);
            _fullControllerDescriptorDictionary = CacheFactory.Create<IControllerDescriptor>("controllerdescriptor memory repository", CacheConfigurationTargets.Descriptors);
            _fullRangeValueCollectionDictionary = CacheFactory.Create<RangeValueCollection>("rangevaluecollection memory repository", CacheConfigurationTargets.Descriptors);
        }

        /// <summary>
        /// These accessors return the fields unchanged, and every read and write below goes through
        /// them.
        /// </summary>
        private ICache<IEntityDescriptor> GetEntityDescriptorMemoryRepository()
        {
            return _fullEntityDescriptorDictionary;
        }

        private ICache<IBizDescriptor> GetBizDescriptorMemoryRepository()
        {
            return _fullBizDescriptorDictionary;
        }

        private ICache<IDTODescriptor> GetDTODescriptorMemoryRepository()
        {
            return _fullDTODescriptorDictionary;
        }

        private ICache<IControllerDescriptor> GetControllerDescriptorMemoryRepository()
        {
            return _fullControllerDescriptorDictionary;
        }

        private ICache<RangeValueCollection> GetRangeValueCollectionMemoryRepository()
        {
            return _fullRangeValueCollectionDictionary;
        }

        /// <summary>
        /// Returns null when there is no user configuration or the current tenant has no biz under
        /// this name; no other cache is consulted.
        /// </summary>
        internal IBizDescriptor FindDescriptorsFromBizName(string bizName)
        {
            IBizDescriptor resultBizDescriptor = null;

            if (Session.Current.UserConfiguration != null)
            {
                var key = new MemoryRepositoryKey();
                key.InitializeKeyWithBizName(Session.Current.UserConfiguration.TenantCode, bizName);

                GetBizDescriptorMemoryRepository().TryGet(key.ToString(), out resultBizDescriptor);
            }

            return resultBizDescriptor;
        }

        /// <summary>
        /// A biz that owns the entity as its root wins over the entity cache. A cached entity whose
        /// BizDescriptor is null is treated as invalid: it is logged and evicted, and null is
        /// returned, so the next Add finds the key free and can populate it again.
        /// </summary>
        internal IEntityDescriptor FindDescriptorsFromRootEntityName(string rootEntityName)
        {
            //testo anche il search in Biz, perchè se sto richiedendo una root giù risolta dal framework, non devo cercarla obbligatoriamente in EntityRoot
            //quindi faccio un doppio check root/biz.name to be sure i should
            var foundBizFromRootEntityName = Session.Current.UserConfiguration != null ? FindCurrentTenantBizByRootEntityName(rootEntityName) : null;

            if (foundBizFromRootEntityName != null)
                return foundBizFromRootEntityName.EntityRoot;

            IEntityDescriptor resultEntityDescriptor = null;

            if (Session.Current.UserConfiguration != null)
            {
                var key = new MemoryRepositoryKey();
                key.InitializeKeyWithRootEntityName(Session.Current.UserConfiguration.TenantCode, rootEntityName);

                GetEntityDescriptorMemoryRepository().TryGet(key.ToString(), out resultEntityDescriptor);
            }

            if (resultEntityDescriptor == null)
                return null; //not found

            if (resultEntityDescriptor.BizDescriptor != null)
                return resultEntityDescriptor; //found

            var l = CommonLogManager.FrameworkInstance;
            if (l.IsWarnEnabled())
                l.Warn("Invalid cache item: RootEntityDescriptor with BizDescriptor NULL for ROOT entity '{0}' => item from cache ignored", rootEntityName);

            // UserConfiguration is non-null here, because a null one leaves resultEntityDescriptor
            // null and returns above. The earlier key is scoped to its if block, so an identical
            // key is built again.
            var invalidKey = new MemoryRepositoryKey();
            invalidKey.InitializeKeyWithRootEntityName(Session.Current.UserConfiguration.TenantCode, rootEntityName);
            GetEntityDescriptorMemoryRepository().Remove(invalidKey.ToString());

            return null;
        }

        /// <summary>
        /// Uses the same root-entity key shape as the root lookup, so it also finds dependent
        /// entities stored by PopulateEntityCache. Unlike that lookup, it neither checks the biz
        /// cache nor rejects entries whose BizDescriptor is null.
        /// </summary>
        internal IEntityDescriptor FindDescriptorsFromEntityName(string entityName)
        {
            IEntityDescriptor resultEntityDescriptor = null;

            if (Session.Current.UserConfiguration != null)
            {
                var key = new MemoryRepositoryKey();
                key.InitializeKeyWithRootEntityName(Session.Current.UserConfiguration.TenantCode, entityName);

                GetEntityDescriptorMemoryRepository().TryGet(key.ToString(), out resultEntityDescriptor);
            }

            return resultEntityDescriptor;
        }

        public RangeValueCollection GetRangeValueCollection(string rangeName)
        {
            RangeValueCollection resultBizDescriptor = null;

            if (Session.Current.UserConfiguration != null)
            {
                var key = new MemoryRepositoryKey();
                key.InitializeKeyWithRangeValueCollectionName(Session.Current.UserConfiguration.TenantCode, rangeName);

                GetRangeValueCollectionMemoryRepository().TryGet(key.ToString(), out resultBizDescriptor);
            }

            return resultBizDescriptor;
        }

        internal IDTODescriptor FindDescriptorsFromDTOName(string dtoName)
        {
            // Like the biz scan above, this checks the current tenant's controllers and prefers the DTO
            // that a controller carries over the DTO cache.
            var foundDTOFromController = Session.Current.UserConfiguration != null ? FindCurrentTenantControllerByDTOName(dtoName) : null;

            // When a controller of this tenant handles the DTO, its manager's DTODescriptor is
            // returned even if the DTO cache holds a different instance under the same name.
            if (foundDTOFromController != null)
                return foundDTOFromController.ManagerDescriptor.DTODescriptor;

            IDTODescriptor resultDescriptor = null;

            if (Session.Current.UserConfiguration != null)
            {
                var key = new MemoryRepositoryKey();
                key.InitializeKeyWithDTOName(Session.Current.UserConfiguration.TenantCode, dtoName);

                GetDTODescriptorMemoryRepository().TryGet(key.ToString(), out resultDescriptor);
            }

            return resultDescriptor;
        }

        internal IControllerDescriptor FindDescriptorsFromControllerName(string controllerName)
        {
            IControllerDescriptor resultDescriptor = null;

            if (Session.Current.UserConfiguration != null)
            {
                var key = new MemoryRepositoryKey();
                key.InitializeKeyWithControllerName(Session.Current.UserConfiguration.TenantCode, controllerName);

                GetControllerDescriptorMemoryRepository().TryGet(key.ToString(), out resultDescriptor);
            }

            return resultDescriptor;
        }


        /// <summary>
        /// An entity that is already the root of one of this tenant's bizs is skipped, since
        /// FindDescriptorsFromRootEntityName returns the biz's root first anyway. Otherwise its
        /// graph is cached without replacing any existing entry.
        /// </summary>
        internal void Add(IEntityDescriptor entityDescriptor)
        {
            if (Session.Current.UserConfiguration != null)
            {
                var alreadyIntoBiz = FindCurrentTenantBizByRootEntityName(entityDescriptor.EntityName);

                if (alreadyIntoBiz == null)
                    PopulateEntityCache(entityDescriptor);
            }
        }

        internal void Add(IBizDescriptor bizDescriptor)
        {
            if (Session.Current.UserConfiguration == null)
                return;

            // The biz is added before the root-entity refresh below, and it is added even for
            // read-only bizs, so the biz scan in FindDescriptorsFromRootEntityName still reaches
            // their root. The TryAdd result is only logged.
            var bizDescriptorKey = new MemoryRepositoryKey();
            bizDescriptorKey.InitializeKeyWithBizName(Session.Current.UserConfiguration.TenantCode, bizDescriptor.BizName);
            bool success = GetBizDescriptorMemoryRepository().TryAdd(bizDescriptorKey.ToString(), bizDescriptor);
            if (Logger.IsTraceEnabled())
                Logger.Trace("DescriptorMemoryRepository - Add IBizDescriptor: {0} Success: {1}", bizDescriptor.BizName, success);

            // For a read-only biz the entity cache is not touched at all.
            if (bizDescriptor.EmbeddedBizType == EmbeddedBizTypeEnum.ReadOnlyBiz)
            {
                Logger.Info("DescriptorMemoryRepository - Entity descriptor {0} not added in cache because came from a readonly biz", bizDescriptor.EntityRoot.EntityName);
                return;
            }

            var entityDescriptorKey = new MemoryRepositoryKey();
            entityDescriptorKey.InitializeKeyWithRootEntityName(Session.Current.UserConfiguration.TenantCode, bizDescriptor.EntityRoot.EntityName);

            IEntityDescriptor disposableEntityDescriptor;

            // The old root entry has to go first. PopulateEntityCache returns at once when the key
            // is present, so without this removal the previous root would stay and the new graph
            // would not be walked. Dependent entities that are already cached are not removed.
            GetEntityDescriptorMemoryRepository().TryRemove(entityDescriptorKey.ToString(), out disposableEntityDescriptor);

            PopulateEntityCache(bizDescriptor.EntityRoot);
        }

        /// <summary>
        /// A range-value collection has no nested graph, so a single tenant-keyed entry is added
        /// and the TryAdd result is only logged.
        /// </summary>
        public void Add(RangeValueCollection collection)
        {
            if (Session.Current.UserConfiguration != null)
            {
                var bizDescriptorKey = new MemoryRepositoryKey();
                bizDescriptorKey.InitializeKeyWithRangeValueCollectionName(Session.Current.UserConfiguration.TenantCode, collection.Name);

                bool success = GetRangeValueCollectionMemoryRepository().TryAdd(bizDescriptorKey.ToString(), collection);

                if (Logger.IsTraceEnabled())
                    Logger.Trace("DescriptorMemoryRepository - Add RangeValueCollection: {0} Success: {1}", collection.Name, success);
            }
        }
        /// <summary>
        /// Mirrors the entity Add: a DTO that a controller of this tenant already handles is
        /// skipped; otherwise the DTO graph is cached without replacing existing entries.
        /// </summary>
        internal void Add(IDTODescriptor dtoDescriptor)
        {
            if (Session.Current.UserConfiguration != null)
            {
                var alreadyIntoController = FindCurrentTenantControllerByDTOName(dtoDescriptor.DTOName);

                if (alreadyIntoController == null)
                    PopulateDTOCache(dtoDescriptor);
            }
        }

        /// <summary>
        /// Adds the controller, then replaces the DTO entry keyed by the manager's DTOName and
        /// walks the manager's DTODescriptor into the DTO cache.
        /// </summary>
        internal void Add(IControllerDescriptor controllerDescriptor)
        {
            if (Session.Current.UserConfiguration != null)
            {
                var dtoDescriptorKey = new MemoryRepositoryKey();
                dtoDescriptorKey.InitializeKeyWithControllerName(Session.Current.UserConfiguration.TenantCode, controllerDescriptor.ControllerName);

                var success = GetControllerDescriptorMemoryRepository().TryAdd(dtoDescriptorKey.ToString(), controllerDescriptor);
                if (Logger.IsTraceEnabled())
                    Logger.Trace("DescriptorMemoryRepository - Add IControllerDescriptor: {0} Success: {1}", controllerDescriptor.ControllerName, success);


                //removing from cache the relative dto try to force refresh of dto descriptor
                var entityDescriptorKey = new MemoryRepositoryKey();
                entityDescriptorKey.InitializeKeyWithDTOName(Session.Current.UserConfiguration.TenantCode, controllerDescriptor.ManagerDescriptor.DTOName);

                IDTODescriptor disposableEntityDescriptor;

                // As with bizs, PopulateDTOCache stops at an existing key, so this removal is what
                // lets the manager's DTO graph be walked again. Related DTOs that are already
                // cached stay as they are.
                GetDTODescriptorMemoryRepository().TryRemove(entityDescriptorKey.ToString(), out disposableEntityDescriptor);

                PopulateDTOCache(controllerDescriptor.ManagerDescriptor.DTODescriptor);
            }
        }

        /// <summary>
        /// Depth-first walk over the internal relations, storing each dependent entity under a
        /// root-entity key. An entity is added before its children are visited, so a cycle ends
        /// when the walk returns to a cached node. For example, if A relates to B and B relates
        /// back to A: A is added, B is added, then A is found and the walk stops. Callers must
        /// already have checked that UserConfiguration is non-null.
        /// </summary>
        private void PopulateEntityCache(IEntityDescriptor entityDescriptor)
        {
            var entityDescriptorKey = new MemoryRepositoryKey();
            entityDescriptorKey.InitializeKeyWithRootEntityName(Session.Current.UserConfiguration.TenantCode, entityDescriptor.EntityName);

            IEntityDescriptor disposableCachedEntityDescriptor;

            var repository = GetEntityDescriptorMemoryRepository();
            //Entity descriptors doesn't change at runtime, so if already present in cache skip because it's already polulated
            if (repository.TryGet(entityDescriptorKey.ToString(), out disposableCachedEntityDescriptor))
                return;
            var success = repository.TryAdd(entityDescriptorKey.ToString(), entityDescriptor);
            if (Logger.IsTraceEnabled())
                Logger.Trace("DescriptorMemoryRepository - PopulateEntityCache: {0} Success: {1}", entityDescriptor.EntityName, success);

            foreach (var rel in entityDescriptor.InternalRelations)
                PopulateEntityCache(rel.DependentEntityDescriptor);
        }

        /// <summary>
        /// Same walk as PopulateEntityCache, applied to DTOs, but it follows only relations whose
        /// IsExternal is false, so external related DTOs are not cached here. UserConfiguration
        /// must be non-null.
        /// </summary>
        private void PopulateDTOCache(IDTODescriptor dtoDescriptor)
        {
            var dtoDescriptorKey = new MemoryRepositoryKey();
            dtoDescriptorKey.InitializeKeyWithDTOName(Session.Current.UserConfiguration.TenantCode, dtoDescriptor.DTOName);

            IDTODescriptor disposableCachedDTODescriptor;

            var repository = GetDTODescriptorMemoryRepository();
            //DTO descriptors doesn't change at runtime, so if already present in cache skip because it's already polulated
            if (repository.TryGet(dtoDescriptorKey.ToString(), out disposableCachedDTODescriptor))
                return;

            var success = repository.TryAdd(dtoDescriptorKey.ToString(), dtoDescriptor);
            if (Logger.IsTraceEnabled())
                Logger.Trace("DescriptorMemoryRepository - PopulateDTOCache: {0} Success: {1}", dtoDescriptor.DTOName, success);

            foreach (var rel in dtoDescriptor.Relations.Where(r => r.IsExternal == false))
                PopulateDTOCache(rel.RelatedDTO);
        }

        /// <summary>
        /// Values holds the bizs of every tenant, so a match on the root name only yields a
        /// candidate BizName. That name is then looked up under the current tenant's key, and the
        /// root name is checked again. For example, if tenants T1 and T2 both have a biz Order with
        /// root Customer, a call from T2 that hits T1's entry leads to the key for T2 and Order,
        /// which is returned. The comparison is ordinal and case-sensitive, and the scan is linear
        /// in the cache size.
        /// </summary>
        private IBizDescriptor FindCurrentTenantBizByRootEntityName(string rootEntityName)
        {
            foreach (var bd in GetBizDescriptorMemoryRepository().Values.Where(b => string.Equals(b.EntityRoot.EntityName, rootEntityName)))
            {
                var key = new MemoryRepositoryKey();
                key.InitializeKeyWithBizName(Session.Current.UserConfiguration.TenantCode, bd.BizName);
                IBizDescriptor tenantBiz;
                if (GetBizDescriptorMemoryRepository().TryGet(key.ToString(), out tenantBiz) && tenantBiz != null && string.Equals(tenantBiz.EntityRoot.EntityName, rootEntityName))
                    return tenantBiz;
            }
            return null;
        }

        /// <summary>
        /// Same two-step check for controllers: a controller of any tenant whose manager DTO
        /// matches supplies a name. That name is accepted only if the current tenant's controller
        /// under it handles the same DTO.
        /// </summary>
        private IControllerDescriptor FindCurrentTenantControllerByDTOName(string dtoName)
        {
            foreach (var cd in GetControllerDescriptorMemoryRepository().Values.Where(c => c.ManagerDescriptor.DTOName.Equals(dtoName)))
            {
                var key = new MemoryRepositoryKey();
                key.InitializeKeyWithControllerName(Session.Current.UserConfiguration.TenantCode, cd.ControllerName);
                IControllerDescriptor tenantController;
                if (GetControllerDescriptorMemoryRepository().TryGet(key.ToString(), out tenantController) && tenantController != null && string.Equals(tenantController.ManagerDescriptor.DTOName, dtoName))
                    return tenantController;
            }
            return null;
        }

        /// <summary>
        /// Removes only the biz entry, leaving its root entity and dependents in the entity cache.
        /// Returns false without a user configuration and otherwise returns the result of the
        /// cache's TryRemove.
        /// </summary>
        internal bool TryRemoveBizDescriptor(string bizName)
        {
            if (Session.Current.UserConfiguration == null)
                return false;

            var tenantName = Session.Current.UserConfiguration.TenantCode;

            var key = new MemoryRepositoryKey();
            key.InitializeKeyWithBizName(tenantName, bizName);

            IBizDescriptor disposableBizDescriptor;
            var success = GetBizDescriptorMemoryRepository().TryRemove(key.ToString(), out disposableBizDescriptor);
            if (Logger.IsTraceEnabled())
                Logger.Trace("DescriptorMemoryRepository - TryRemoveBizDescriptor: {0} Success: {1}", bizName, success);
            return success;
        }

        /// <summary>
        /// Removes one entity entry only; entities reached from it through relations stay cached.
        /// </summary>
        internal bool TryRemoveEntityDescriptor(string entityName)
        {
            if (Session.Current.UserConfiguration == null)
                return false;

            var tenantName = Session.Current.UserConfiguration.TenantCode;

            var key = new MemoryRepositoryKey();
            key.InitializeKeyWithRootEntityName(tenantName, entityName);

            IEntityDescriptor disposableEntityDescriptor;
            var success = GetEntityDescriptorMemoryRepository().TryRemove(key.ToString(), out disposableEntityDescriptor);
            if (Logger.IsTraceEnabled())
                Logger.Trace("DescriptorMemoryRepository - TryRemoveEntityDescriptor: {0} Success: {1}", entityName, success);
            return success;
        }

        /// <summary>
        /// Removes the current tenant's entry for one range-value collection; no other cache is
        /// touched.
        /// </summary>
        internal bool TryRemoveRangeValueCollection(string rangeName)
        {
            if (Session.Current.UserConfiguration == null)
                return false;

            var tenantName = Session.Current.UserConfiguration.TenantCode;

            var key = new MemoryRepositoryKey();
            key.InitializeKeyWithRangeValueCollectionName(tenantName, rangeName);

            RangeValueCollection disposableDescriptor;
            var success = GetRangeValueCollectionMemoryRepository().TryRemove(key.ToString(), out disposableDescriptor);
            if (Logger.IsTraceEnabled())
                Logger.Trace("DescriptorMemoryRepository - TryRemoveRangeValueCollection: {0} Success: {1}", rangeName, success);
            return success;
        }

        /// <summary>
        /// Removes the controller entry but not the DTO that PopulateDTOCache stored for it, so
        /// FindDescriptorsFromDTOName then falls back to that cached DTO.
        /// </summary>
        internal bool TryRemoveControllerDescriptor(string controllerName)
        {
            if (Session.Current.UserConfiguration == null)
                return false;

            var tenantName = Session.Current.UserConfiguration.TenantCode;

            var key = new MemoryRepositoryKey();
            key.InitializeKeyWithControllerName(tenantName, controllerName);

            IControllerDescriptor disposableDescriptor;
            var success = GetControllerDescriptorMemoryRepository().TryRemove(key.ToString(), out disposableDescriptor);
            if (Logger.IsTraceEnabled())
                Logger.Trace("DescriptorMemoryRepository - TryRemoveControllerDescriptor: {0} Success: {1}", controllerName, success);
            return success;
        }

        /// <summary>
        /// Removing a DTO does not stop FindDescriptorsFromDTOName from returning it while a
        /// controller of this tenant still handles it.
        /// </summary>
        internal bool TryRemoveDTODescriptor(string dtoName)
        {
            if (Session.Current.UserConfiguration == null)
                return false;

            var tenantName = Session.Current.UserConfiguration.TenantCode;

            var key = new MemoryRepositoryKey();
            key.InitializeKeyWithDTOName(tenantName, dtoName);

            IDTODescriptor disposableDescriptor;
            var success = GetDTODescriptorMemoryRepository().TryRemove(key.ToString(), out disposableDescriptor);
            if (Logger.IsTraceEnabled())
                Logger.Trace("DescriptorMemoryRepository - TryRemoveDTODescriptor: {0} Success: {1}", dtoName, success);
            return success;
        }

        /// <summary>
        /// Calls RemoveAll on each of the five caches with no tenant key, so the clearing is not
        /// scoped to the current tenant, although a user configuration is still required. Returns
        /// true once all five calls are done.
        /// </summary>
        public bool RemoveAll()
        {
            if (Session.Current.UserConfiguration == null)
                return false;

            if (Logger.IsTraceEnabled())
                Logger.Trace("DescriptorMemoryRepository - Invalidate cache");

            GetBizDescriptorMemoryRepository().RemoveAll();
            GetEntityDescriptorMemoryRepository().RemoveAll();
            GetRangeValueCollectionMemoryRepository().RemoveAll();
            GetControllerDescriptorMemoryRepository().RemoveAll();
            GetDTODescriptorMemoryRepository().RemoveAll();
            return true;
        }

        #region MemoryRepositoryKey Helper class

        /// <summary>
        /// Builds the string keys for all five caches from a tenant name and exactly one other
        /// name. An instance can be used only once: a second InitializeKeyWith call throws, so each
        /// operation creates a fresh key. Equality and hashing cover all six fields, but the caches
        /// are addressed only by ToString.
        /// </summary>
        private class MemoryRepositoryKey : IEquatable<MemoryRepositoryKey>
        {
            private bool _initialized;

            #region Equals

            public bool Equals(MemoryRepositoryKey other)
            {
                if (ReferenceEquals(null, other)) return false;
                if (ReferenceEquals(this, other)) return true;

                return string.Equals(TenantName, other.TenantName)
                    && string.Equals(RootEntityName, other.RootEntityName)
                    && string.Equals(BizName, other.BizName)
                    && string.Equals(RangeValueCollectionName, other.RangeValueCollectionName)
                    && string.Equals(ControllerName, other.ControllerName)
                    && string.Equals(DTOName, other.DTOName);
            }

            public override bool Equals(object obj)
            {
                if (ReferenceEquals(null, obj)) return false;
                if (ReferenceEquals(this, obj)) return true;
                if (obj.GetType() != GetType()) return false;
                return Equals((MemoryRepositoryKey)obj);
            }

            #endregion

            #region GetHashCode

            /// <summary>
            /// Combines the hashes in the usual way: each step multiplies by 397 and XORs the hash
            /// of the next field, with null counting as 0. unchecked lets the multiplication wrap
            /// instead of throwing in a checked build.
            /// </summary>
            public override int GetHashCode()
            {
                unchecked
                {
                    var result = (TenantName != null ? TenantName.GetHashCode() : 0);
                    result = (result * 397) ^ (RootEntityName != null ? RootEntityName.GetHashCode() : 0);
                    result = (result * 397) ^ (BizName != null ? BizName.GetHashCode() : 0);
                    result = (result * 397) ^ (RangeValueCollectionName != null ? RangeValueCollectionName.GetHashCode() : 0);
                    result = (result * 397) ^ (DTOName != null ? DTOName.GetHashCode() : 0);
                    result = (result * 397) ^ (ControllerName != null ? ControllerName.GetHashCode() : 0);
                    return result;
                }
            }

            #endregion

            #region InitializeKeyWith...

            /// <summary>
            /// Each initializer sets the tenant plus one name; the other names stay null and appear
            /// as empty text in ToString.
            /// </summary>
            public void InitializeKeyWithBizName(string tenantName, string bizName)
            {
                if (_initialized)
                    throw new Exception("key already initialized");

                TenantName = tenantName;
                BizName = bizName;

                _initialized = true;
            }

            public void InitializeKeyWithRootEntityName(string tenantName, string rootEntityName)
            {
                if (_initialized)
                    throw new Exception("key already initialized");

                TenantName = tenantName;
                RootEntityName = rootEntityName;

                _initialized = true;
            }

            public void InitializeKeyWithRangeValueCollectionName(string tenantName, string rangeValueCollectionName)
            {
                if (_initialized)
                    throw new Exception("key already initialized");

                TenantName = tenantName;
                RangeValueCollectionName = rangeValueCollectionName;

                _initialized = true;
            }

            public void InitializeKeyWithDTOName(string tenantName, string dtoName)
            {
                if (_initialized)
                    throw new Exception("key already initialized");

                TenantName = tenantName;
                DTOName = dtoName;

                _initialized = true;
            }

            public void InitializeKeyWithControllerName(string tenantName, string controllerName)
            {
                if (_initialized)
                    throw new Exception("key already initialized");

                TenantName = tenantName;
                ControllerName = controllerName;

                _initialized = true;
            }

            #endregion

            #region Properties

            private string TenantName { get; set; }
            private string RootEntityName { get; set; }
            private string BizName { get; set; }
            private string RangeValueCollectionName { get; set; }
            private string ControllerName { get; set; }
            private string DTOName { get; set; }

            #endregion

            #region operator == and !=

            public static bool operator ==(MemoryRepositoryKey o1, MemoryRepositoryKey o2)
            {
                // This resolves to the static object.Equals, which handles nulls and then calls
                // the Equals override, so it does not recurse into ==.
                return Equals(o1, o2);
            }

            public static bool operator !=(MemoryRepositoryKey o1, MemoryRepositoryKey o2)
            {
                return !(o1 == o2);
            }

            #endregion

            #region ToString

            /// <summary>
            /// Fields are joined in the order tenant, biz, root entity, range, DTO and controller.
            /// For example, tenant T1 with biz Order gives T1__Order______, and tenant T1 with root
            /// entity Customer gives T1____Customer____.
            /// </summary>
            public override string ToString()
            {
                return string.Format("{0}__{1}__{2}__{3}_{4}_{5}", TenantName, BizName ?? "", RootEntityName ?? "", RangeValueCollectionName ?? "", DTOName ?? "", ControllerName ?? "");
            }

            #endregion
        }

        #endregion
    }
}
