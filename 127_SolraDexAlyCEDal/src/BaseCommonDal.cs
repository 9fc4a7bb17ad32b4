/*
 * Implements the shared read, save, delete and load-time filling logic of a data-access class for
 * one entity type, leaving the storage work to abstract members. Read, Save, SaveAndReload and
 * Delete wrap their implementation calls and turn storage failures into logged DalException or
 * DalConcurrencyException instances. The root entity descriptor is looked up once by
 * MetaDataBizName and then kept. A deserialization level, given by stored name or as an explicit
 * string, is parsed into a DeserializationChain. FillEntity uses that chain to fill external and
 * internal relations recursively, then wires parent references and turns on original-value
 * tracking.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Data.Common;
using System.Linq;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.MetaData;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Shared.Diagnostics;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Common.Messages;
using SolraDex.AlyCE.Common.Diagnostics;
using SolraDex.AlyCE.MetaData.DescriptorsProvider;
using SolraDex.AlyCE.Dal.Exceptions;
using SolraDex.AlyCE.Dal.DeserializationLevel;

namespace SolraDex.AlyCE.Dal
{
    /// <summary>
    /// Base for a DAL over TEntity keyed by TKey; TEntityList is the typed collection, and
    /// subclasses supply descriptor lookup, queries, persistence and relation filling.
    /// </summary>
    public abstract class BaseCommonDal<TEntity, TKey, TEntityList>
        where TEntity : BaseEntity, IEntity, new()
        where TKey : IEntityKey
        where TEntityList : EntityCollection<TEntity>, new()
    {
        protected static readonly ILogManager Logger = CommonLogManager.FrameworkInstance;

        /// <summary>
        /// Null until RootEntityDescriptor first resolves it; later reads return this value without
        /// asking the provider again.
        /// </summary>
        private IEntityDescriptor _rootEntityDescriptor;

        protected abstract string MetaDataBizName { get;}

        protected abstract IDescriptorProvider GetDescriptorProvider();
        
        protected abstract TEntity Get(TKey key, IDeserializationLevel dlevel);

        public abstract EntityCollection<BaseEntity> Search(SimpleSearchRequestInfo expression);

        public abstract int SearchCount(SimpleSearchRequestInfo expression);

        protected abstract void SaveImplementation(TEntity item);

        protected abstract TEntity SaveAndReloadImplementation(TEntity item);

        protected abstract Boolean DeleteImplementation(TEntity item);

        protected abstract void FillExternalEntities(BaseEntity entity, IEntityDescriptor descriptor, Object ctx, DeserializationChain chain, bool setState);
        protected abstract void FillInternalEntities(BaseEntity entity, IEntityDescriptor descriptor, Object ctx, DeserializationChain chain, bool setState);

        protected virtual IEntityDescriptor RootEntityDescriptor
        {
            get
            {
                // A failed lookup throws before anything is stored, so the next access tries the
                // provider again.
                if (_rootEntityDescriptor != null) return _rootEntityDescriptor;

                IDescriptorProvider descriptorProvider = GetDescriptorProvider();

                IBizDescriptor bizDescriptor = descriptorProvider.FindDescriptorsFromBizName(MetaDataBizName);

                if (bizDescriptor == null)
                    throw new KeyNotFoundException("RootEntityDescriptor: BizDescriptor non trovato. MetaDataBizName :" +
                                                   MetaDataBizName);

                // If EntityRoot is null, null is stored, so the lookup is repeated on the next
                // access.
                _rootEntityDescriptor = bizDescriptor.EntityRoot;

                return _rootEntityDescriptor;
            }
        }

        protected void ApplyInstanceDefaults(TEntity item)
        {
            ApplyInstanceDefaultsImplementation(item);
        }
        protected virtual void ApplyInstanceDefaultsImplementation(TEntity item)
        {}

        /// <summary>
        /// Puts the exception's message into an Information message with the Unknown code and adds
        /// it to the current server session's message bag; a null exception throws
        /// ArgumentNullException.
        /// </summary>
        protected void AddInformationToMessageBagForException(Exception ex)
        {
            if (ex == null) throw new ArgumentNullException("ex");

            IMessage message = new Information((long)MessageCodes.Unknown,
                                               new String[] { ex.Message });
            ServerSession.Current.MessageBag.AddMessage(message);

        }

        /// <summary>
        /// Walks the object graph depth-first and points every child collection and child entity
        /// back at its owner, and every entity at the collection holding it. Setters are only
        /// called when the reference differs. Entities that do not implement IEntityWithChildren
        /// end the recursion.
        /// </summary>
        protected void SetAllEntityCollectionParentReferences(IEntity item)
        {
            IEntityWithChildren entityWithChildren = item as IEntityWithChildren;
            if (entityWithChildren == null) return;

            foreach (IEntityCollection entityCollection in entityWithChildren.Children)
            {
                if (!ReferenceEquals(item, entityCollection.ParentEntity))
                    entityCollection.ParentEntity = item;

                foreach (IEntity entity in entityCollection)
                {
                    if (!ReferenceEquals(item, entity.ParentEntity))
                        entity.ParentEntity = item;                    

                    if (!ReferenceEquals(entityCollection, entity.ParentCollection))
                        entity.ParentCollection = entityCollection;

                    SetAllEntityCollectionParentReferences(entity);
                }
            }
        }

        /// <summary>
        /// Sets newState on the whole internal-relation tree, children first and the item itself
        /// last. Only internal relations are followed, and free extensions are skipped.
        /// </summary>
        protected void SetAllEntitiesState(State newState, IEntity item, IEntityDescriptor descriptor)
        {
            if (item == null) throw new ArgumentNullException("item");
            if (descriptor == null) throw new ArgumentNullException("descriptor");

            foreach (IRelationDescriptor relation in descriptor.InternalRelations())
            {
                // If the relation is a free extension is not necessary to set the State because it is processed separately.
                if (relation.IsFreeExtension) continue;

                IEntityDescriptor dependentEntityDesc = relation.DependentEntityDescriptor;

                if (relation.IsSingleMultiplicity())
                {
                    IEntity singleRelation = (IEntity)item.GetPropertyValue(relation.PrincipalNavigationPropertyName);

                    if (singleRelation != null)
                        SetAllEntitiesState(newState, singleRelation, dependentEntityDesc);
                }
                else
                {
                    IEntityCollection collRelation = (IEntityCollection)item.GetPropertyValue(relation.PrincipalNavigationPropertyName);

                    if (collRelation != null)
                    {
                        // Clearing RemovedItems discards the collection's record of removed
                        // children, so later saves no longer see them as deletions.
                        collRelation.RemovedItems.Clear();
                        foreach (IEntity entity in collRelation)
                            SetAllEntitiesState(newState, entity, dependentEntityDesc);
                    }
                }
            }
            item.State = newState;
        }

        /// <summary>
        /// FillEntity calls this last, after all relations and parent links are in place; entities
        /// without IOriginalValueTrackingEntity are left alone.
        /// </summary>
        protected void HandleOriginalTrackingValueEntity(IEntity entity)
        {
            var original = entity as IOriginalValueTrackingEntity;

            if (original == null) return;
            original.IsTrackingOriginalValueEnabled = true;
        }

        public TEntity Read(TKey key)
        {
            // Reads with an EmptyDlevel passed through to ReadImplementation.
            return Read(key, new EmptyDlevel());
        }
        
        /// <summary>
        /// Only a DbException is caught; it is logged and rethrown as a DalException carrying the
        /// key. Any other exception propagates unchanged.
        /// </summary>
        public TEntity Read(TKey key, IDeserializationLevel dlevel)
        {
            Object retVal;

            try
            {
                Logger.Debug("Reading entity with key {0}", key);
                retVal = ReadImplementation(key, dlevel);
            }
            catch (DbException ex)
            {
                const string MESSAGE = "Error reading entity with key {0}";
                string s = String.Format(MESSAGE, key);
                Logger.Error(s);
                Logger.Error(ex);

                throw new DalException(s, ex);
            }

            // The cast turns a null result into a null TEntity, and it throws if
            // ReadImplementation's object is not a TEntity.
            return (TEntity)retVal;
        }

        protected virtual TEntity ReadImplementation(TKey key, IDeserializationLevel dlevel)
        {
            return Get(key, dlevel);
        }

        /// <summary>
        /// A flag only: StartRead sets it and EndRead clears it, and nothing in this class reads
        /// it.
        /// </summary>
        protected bool UseCache { get; set; }
        public virtual void StartRead()
        {
            UseCache = true;
        }

        public virtual void EndRead()
        {
            UseCache = false;
        }

        /// <summary>
        /// Both catch clauses hand off to HandleDalException, which always rethrows for these
        /// types. A concurrency failure therefore stays a DalConcurrencyException, and any other
        /// DalException is rewrapped with the entity type's name.
        /// </summary>
        public void Save(TEntity item)
        {
            try
            {
                SaveImplementation(item);
            }
            catch (DalConcurrencyException ex)
            {
                HandleDalException(ex, item);
            }
            catch (DalException ex)
            {
                HandleDalException(ex, item);
            }
        }

        public TEntity SaveAndReload(TEntity item)
        {
            // HandleDalException throws for both caught types, so the default value is never
            // returned from a catch path.
            TEntity retVal = default(TEntity);

            try
            {
                retVal = SaveAndReloadImplementation(item);
            }
            catch (DalConcurrencyException ex)
            {
                HandleDalException(ex, item);
            }
            catch (DalException ex)
            {
                HandleDalException(ex, item);
            }

            return retVal;
        }

        public Boolean Delete(TEntity item)
        {
            // As in Save, a caught exception is always rethrown, so false reaches the caller only
            // when DeleteImplementation returns false.
            Boolean retVal = false;

            try
            {
                retVal = DeleteImplementation(item);
            }
            catch (DalConcurrencyException ex)
            {
                HandleDalException(ex, item);
            }
            catch (DalException ex)
            {
                HandleDalException(ex, item);
            }
            
            return retVal;
        }

        /// <summary>
        /// Returns the root entity's description and a key summary for use as message parameters.
        /// For key properties described "Id" and "Code" with values 5 and "A", element 1 is "(Id =
        /// 5, Code = A)". ToList never returns null, so with no key properties it is "()".
        /// </summary>
        protected string[] GetEntityPositionalParametersForExceptionHandling(TEntity item)
        {
            string[] retVal = new string[2];

            retVal[0] = RootEntityDescriptor.Descriptions.Description;

            string keyDesc = String.Empty;
            List<IPropertyDescriptor> keyDescList = RootEntityDescriptor.Properties.Where(p => p.IsKey).ToList();

            if (keyDescList != null)
            {
                foreach (IPropertyDescriptor keyDescriptor in keyDescList)
                {
                    if (keyDesc != String.Empty)
                    {
                        keyDesc += ", ";
                    }
                    keyDesc += String.Format("{0} = {1}", keyDescriptor.Descriptions.Description, item.GetPropertyValue(keyDescriptor.PropertyName));
                }
                keyDesc = String.Format("({0})", keyDesc);
            }

            retVal[1] = keyDesc;

            return retVal;
        }

        /// <summary>
        /// The concurrency type is tested first, so a DalConcurrencyException is wrapped in a new
        /// DalConcurrencyException with a fixed message. Other DalExceptions are wrapped in a
        /// DalException. Any other exception type falls through with no throw.
        /// </summary>
        private void HandleDalException(Exception e, TEntity item)
        {
            string message;
            bool handled;
            handled = (e is DalConcurrencyException);
            if (handled)
            {
                message = "Dal Error: operazione fallita causa concorrenza.";
                Logger.Error(message);
                Logger.Error(e);

                throw new DalConcurrencyException(message, e);
            }

            handled = (e is DalException);
            if (handled)
            {
                message = "Dal Error: operazione fallita per l'entità {0}";
                // The format argument is the entity's runtime type name, or "null" when no item
                // was passed.
                Logger.Error(message, item != null ? item.GetType().Name : "null");
                Logger.Error(e);
                throw new DalException(string.Format(message, item != null ? item.GetType().Name : "null"), e);
            }
        }

        /// <summary>
        /// A stored level is matched by name against the root descriptor's available levels and its
        /// code is parsed. SingleOrDefault throws if two levels share the name, and an unknown name
        /// raises ArgumentException. An explicit level parses its Level string directly. Any other
        /// kind yields null.
        /// </summary>
        protected DeserializationChain GetDeserializationChain(IDeserializationLevel dlevel)
        {
            var storedDlevel = dlevel as IStoredDlevel;
            
            if (storedDlevel != null)
            {
                var deserializationLevel = RootEntityDescriptor.AvailableDeserializationLevels.SingleOrDefault(dl => dl.DeserializationName == storedDlevel.Name);

                if (deserializationLevel == null)
                {
                    var message = string.Format("invalid dlevel name: {0}", storedDlevel.Name);
                    throw new ArgumentException(message, "dlevel");
                }

                var dserCode = deserializationLevel.DeserializationLevel;

                return ParseDLevel(dserCode);
            }

            var explicitDlevel = dlevel as IExplicitDlevel;

            if (explicitDlevel != null)
            {
                var dserCode = explicitDlevel.Level;

                return ParseDLevel(dserCode);
            }

            return null;
        }

        /// <summary>
        /// Blank input gives null and "RootOnly" gives an empty chain. "RootAndExternalOnly" and
        /// "RootAndInternalOnly" map to the "{*}" and "[*]" expressions. Any other string must pass
        /// DeserializationLevelParser.IsValid, otherwise ArgumentException is thrown.
        /// </summary>
        private DeserializationChain ParseDLevel(string deserializationLevel)
        {
            if (string.IsNullOrWhiteSpace(deserializationLevel))
                return null;

            if (deserializationLevel == "RootOnly")
                return new DeserializationChain();

            if (deserializationLevel == "RootAndExternalOnly")
                return DeserializationLevelParser.Parse("{*}");

            if (deserializationLevel == "RootAndInternalOnly")
                return DeserializationLevelParser.Parse("[*]");

            if (DeserializationLevelParser.IsValid(deserializationLevel))
                return DeserializationLevelParser.Parse(deserializationLevel);

            var message = string.Format("The Deserialization Level {0} is not a valid Deserialization Level.",
                                        deserializationLevel);
            throw new System.ArgumentException(message);
        }

        /// <summary>
        /// The descriptor and ctx checks run before the entity check, so a null entity returns
        /// quietly only when both arguments are present. The order matters: relations are filled
        /// before parent links are set over the finished graph, and tracking is switched on last.
        /// </summary>
        protected void FillEntity(BaseEntity entity, IEntityDescriptor descriptor, Object ctx, DeserializationChain chain = null, bool setState = true)
        {
            if (descriptor == null) throw new ArgumentNullException("descriptor");
            if (ctx == null) throw new ArgumentNullException("ctx");
            if (entity == null) return;

            FillExternalEntities(entity, descriptor, ctx, chain, setState);
            FillInternalEntities(entity, descriptor, ctx, chain, setState);
            EvaluateAgainInternalRelations(entity, descriptor, ctx, chain, setState);
            SetAllEntityCollectionParentReferences(entity);
            HandleOriginalTrackingValueEntity(entity);
        }
        /// <summary>
        /// For each internal relation the chain selects, fills the dependent entity or collection
        /// recursively with that relation's sub-chain. Relations with no navigation property name,
        /// and free extensions, are skipped. The entity is marked Unchanged at the end if setState
        /// is true.
        /// </summary>
        private void EvaluateAgainInternalRelations(BaseEntity entity, IEntityDescriptor descriptor, Object ctx, DeserializationChain chain, bool setState)
        {
            if (entity == null) return;
         
            IEnumerable<RelationChainDescriptor> relations = GetRelationChain(descriptor, chain, false);
            foreach (RelationChainDescriptor relationChainDesc in relations)
            {
                IRelationDescriptor relation = relationChainDesc.RelationDescriptor;

                string propertyName = relation.PrincipalNavigationPropertyName;
                
                if (string.IsNullOrEmpty(propertyName))
                {
                    continue;
                }
                
                // If the relation is a free extension we don't go on.
                if (relation.IsFreeExtension)
                    continue;

                // The parameter is overwritten on each pass, but only this relation's link is
                // used, so one iteration does not affect the next. The link is null when the
                // selection returned every relation for a null chain.
                chain = relationChainDesc.DeserializationChain;

                if (relation.IsSingleMultiplicity())
                {
                    BaseEntity singleRelation = (BaseEntity)entity.GetPropertyValue(propertyName);
                    if (singleRelation != null)
                        FillEntity(singleRelation, relation.DependentEntityDescriptor, ctx, chain, true);
                }
                else
                {
                    IEntityCollection collRelation = (IEntityCollection)entity.GetPropertyValue(propertyName);
                    if (collRelation != null)
                        FillEntity(collRelation, relation.DependentEntityDescriptor, ctx, chain, true);
                }
            }
            if(setState) entity.State = State.Unchanged;
        }

        /// <summary>
        /// Null entries are skipped. Each entry is cast to BaseEntity, which throws for other
        /// IEntity types. setState is not forwarded, so every item is filled with the default true.
        /// </summary>
        protected void FillEntity(IEntityCollection entitySet, IEntityDescriptor descriptor, Object ctx, DeserializationChain chain = null, bool setState = true)
        {
            if (entitySet == null) return;

            foreach (IEntity entity in entitySet)
            {
                if(entity == null)
                    continue;

                var itemBase = (BaseEntity)entity;
                FillEntity(itemBase, descriptor, ctx, chain);
            }
        }

        /// <summary>
        /// Maps the chain onto relations. A null chain pairs every relation with a null link, and
        /// an empty chain selects none. A single "*" link pairs every relation with that link. If
        /// no link names any relation's navigation property, nothing is selected.
        /// </summary>
        private IEnumerable<RelationChainDescriptor> GetRelationFromDeserializationChain(IEnumerable<IRelationDescriptor> relations, DeserializationChainCollection chain)
        {
            if (chain == null)
                return relations.Select(rel => new RelationChainDescriptor(rel, null));

            if (!chain.Any())
                return Enumerable.Empty<RelationChainDescriptor>();

            if (chain.Count == 1 && chain.First().EntityName.Equals("*"))
                return relations.Select(rel => new RelationChainDescriptor(rel, chain.First()));

            // SingleOrDefault here also throws when two relations share a navigation property
            // name.
            if (!chain.Exists(lnk => relations.SingleOrDefault(rel => rel.PrincipalNavigationPropertyName == lnk.EntityName) != null))
            {
                return Enumerable.Empty<RelationChainDescriptor>();
            }

            // Otherwise one item is made per link. A link with no match is skipped, and
            // SingleOrDefault throws if two relations share the same navigation property name.
            return
                chain.Select(link => new RelationChainDescriptor(
                    relations.SingleOrDefault(rel => rel.PrincipalNavigationPropertyName == link.EntityName),
                     link))
                     .Where(rcd => rcd.RelationDescriptor != null);
        }

        /// <summary>
        /// Both the relation set and the matching half of the chain are picked by
        /// isExternalRelation, so external relations are only ever matched against the external
        /// chain, and internal against internal.
        /// </summary>
        protected IEnumerable<RelationChainDescriptor> GetRelationChain(IEntityDescriptor descriptor, DeserializationChain chain, bool isExternalRelation)
        {
            IEnumerable<IRelationDescriptor> relationsDescriptors;
            if (isExternalRelation)
                relationsDescriptors = descriptor.ExternalRelations();
            else
                relationsDescriptors = descriptor.InternalRelations();

            DeserializationChainCollection chainCollection;

            if (isExternalRelation)
                chainCollection = chain.ExternalChainOrDefault();
            else
                chainCollection = chain.InternalChainOrDefault();
        
            return GetRelationFromDeserializationChain(relationsDescriptors, chainCollection);
        }
    }
}
