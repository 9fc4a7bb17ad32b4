/*
 * Builds linked descriptor graphs from metadata records fetched through IDescriptorLoader. The
 * result is a BizDescriptor holding its root EntityDescriptor, the entity's properties,
 * descriptions, base entity and internal and external relations, plus a DalDescriptor. The public
 * lookups go through FillBizDescriptor, which calls FillEntity. FillEntity recurses into base and
 * related entities, building each one with CreateEntity and FillEntityDescriptor.
 * FixupDerivedEntities then attaches cached derived entities to their parents. Two pieces of state
 * live as long as the mapper: a cache of entity descriptors by name that every later lookup and
 * GetAllEntities reuse, and a stack that carries an external relation's biz handler name down to
 * the dependent entity being built.
 */
namespace SolraDex.AlyCE.MetaData.Descriptors
{
    using System;
    using System.Collections.Generic;
    using System.Collections.ObjectModel;
    using System.Linq;
    using Common;
    using Common.Authentication;
    using Common.Diagnostics;

    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.MetaData.DescriptorsProvider;
    using SolraDex.AlyCE.Shared.Diagnostics;

    /// <summary>
    /// Defines the <see cref="MetadataDescriptorMapper" />
    /// </summary>
    public class MetadataDescriptorMapper
    {
        #region Fields

        /// <summary>
        /// Defines the _applicationInfo
        /// </summary>
        private readonly IApplicationInfo _applicationInfo;

        /// <summary>
        /// Defines the _cache
        /// </summary>
        private readonly Dictionary<string, EntityDescriptor> _cache;

        /// <summary>
        /// Defines the _externalBizHandler
        /// </summary>
        private readonly Stack<string> _externalBizHandler;

        /// <summary>
        /// Defines the _descriptorLoader
        /// </summary>
        private readonly IDescriptorLoader _descriptorLoader;

        /// <summary>
        /// Defines the Logger
        /// </summary>
        private static readonly ILogManager Logger = CommonLogManager.FrameworkInstance;
        #endregion

        #region Constructors

        /// <summary>
        /// Initializes a new instance of the <see cref="MetadataDescriptorMapper"/> class.
        /// </summary>
        /// <param name="descriptorLoader">The descriptorLoader<see cref="IDescriptorLoader"/></param>
        /// <param name="applicationInfo">The applicationInfo<see cref="IApplicationInfo"/></param>
        public MetadataDescriptorMapper(
           IDescriptorLoader descriptorLoader,
            IApplicationInfo applicationInfo)
        {
            // Both collaborators are required because every metadata read goes through the loader
            // and every activation info comes from the application info, so a null is rejected
            // here at construction.
            if (descriptorLoader == null)
            {
                throw new ArgumentNullException(nameof(descriptorLoader));
            }

            if (applicationInfo == null)
            {
                throw new ArgumentNullException(nameof(applicationInfo));
            }

            // The cache and the stack start empty and are never reassigned. Entities added to the
            // cache are never removed by this class, so they are shared by every later call on the
            // same mapper.
            _cache = new Dictionary<string, EntityDescriptor>();
            _externalBizHandler = new Stack<string>();
            _descriptorLoader = descriptorLoader;
            _applicationInfo = applicationInfo;
        }
        #endregion

        #region Methods

        /// <summary>
        /// The FillEntityCore
        /// </summary>
        /// <param name="bizDescriptor">The bizDescriptor<see cref="BizDescriptor"/></param>
        /// <param name="entityName">The entityName<see cref="string"/></param>
        /// <returns>The <see cref="EntityDescriptor"/></returns>
        private EntityDescriptor FillEntityCore(BizDescriptor bizDescriptor, string entityName)
        {
            // FillEntity builds the root and, recursively, its base and related entities. Derived
            // entities are attached only after that, because FillEntity caches a child before it
            // builds the child's base, so the parent does not exist yet when the child is created.
            var entityRoot = FillEntity(entityName, bizDescriptor);
            FixupDerivedEntities();
            return entityRoot;
        }

        /// <summary>
        /// The FindBizFromName
        /// </summary>
        /// <param name="bizName">The bizName<see cref="string"/></param>
        /// <returns>The <see cref="BizDescriptor"/></returns>
        public BizDescriptor FindBizFromName(string bizName)
        {
            if (Logger.IsTraceEnabled())
            {
                Logger.Trace("Find Biz Descriptor from BizName '{0}'", bizName);
            }

            // A missing or removed record gives null, since FillBizDescriptor checks both.
            // Otherwise a new BizDescriptor is built on every call, while entities that are
            // already cached are reused inside it.
            var metaBiz = _descriptorLoader.RetrieveMetaBiz(bizName);
            return FillBizDescriptor(metaBiz);
        }

        /// <summary>
        /// Find the <see cref="BizDescriptor" /> from the conventional name of the entity root.
        /// </summary>
        /// <param name="rootEntityName"> The conventional name of the entity root.</param>
        /// <returns>
        /// The corresponding <see cref="BizDescriptor" />.
        /// </returns>
        public BizDescriptor FindBizFromEntityRoot(string rootEntityName)
        {
            if (Logger.IsTraceEnabled())
            {
                Logger.Trace("Find Biz Descriptor from EntityRoot '{0}' ", rootEntityName);
            }

            // This follows the same path as FindBizFromName, except that the loader locates the
            // biz record by its root entity name. A missing or removed record also gives null
            // here.
            var metaBiz = _descriptorLoader.RetriveMetaBizFromEntityRoot(rootEntityName);

            return FillBizDescriptor(metaBiz);
        }

        /// <summary>
        /// The FillBizDescriptor
        /// </summary>
        /// <param name="metaBiz">The metaBiz<see cref="MetaData.MetaBiz"/></param>
        /// <returns>The <see cref="BizDescriptor"/></returns>
        private BizDescriptor FillBizDescriptor(MetaBiz metaBiz)
        {
            // A missing or removed biz record is reported as null rather than as an exception, so
            // callers of both Find methods must handle null.
            if (metaBiz == null || metaBiz.IsRemoved)
            {
                return null;
            }

            if (Logger.IsTraceEnabled())
            {
                Logger.Trace(
                    "Fill Biz Descriptor method has been called. The descriptor name is {0} ",
                    metaBiz.BizName);
            }

            // EmbeddedBizType is cast straight to the shared enum. A value outside the cases in
            // GetDalDescriptor does not fail here; it fails later, when the DAL descriptor is
            // built.
            BizDescriptor bizDescriptor = new BizDescriptor
            {
                BizName = metaBiz.BizName,
                ComponentName = metaBiz.ComponentName,
                BaseClassName = metaBiz.BaseClassName,
                EmbeddedBizType = (Shared.EmbeddedBizTypeEnum)metaBiz.EmbeddedBizType
            };

            // The biz type's activation info is built from the biz name and component name. It is
            // stored together with the metadata base class name.
            var bizDescriptorTypeActivation =
                _applicationInfo.CreateBizActivationInfo(bizDescriptor.BizName, bizDescriptor.ComponentName);

            bizDescriptor.TypeInfoDescriptor = new TypeInfoDescriptor
            {
                Activation = bizDescriptorTypeActivation,
                BaseClassName = metaBiz.BaseClassName
            };

            // The root must be filled before GetDalDescriptor runs, because the DAL name is read
            // from EntityRoot.EntityName. Newly built root, base and internally related entities
            // receive this same bizDescriptor, so they take its biz name and component.
            bizDescriptor.EntityRoot = FillEntityCore(bizDescriptor, metaBiz.RootEntityName);

            bizDescriptor.DalDescriptor = GetDalDescriptor(bizDescriptor);

            if (Logger.IsTraceEnabled())
            {
                Logger.Trace("Fill Biz Descriptor method completed. The descriptor name is {0} ", metaBiz.BizName);
            }

            return bizDescriptor;
        }

        /// <summary>
        /// The GetDalDescriptor
        /// </summary>
        /// <param name="bizDescriptor">The bizDescriptor<see cref="BizDescriptor"/></param>
        /// <returns>The <see cref="DalDescriptor"/></returns>
        private DalDescriptor GetDalDescriptor(BizDescriptor bizDescriptor)
        {
            if (bizDescriptor == null)
            {
                throw new ArgumentNullException(nameof(bizDescriptor));
            }

            Shared.EmbeddedDalTypeEnum embeddedDalType;

            // Five biz types collapse into three DAL types. Standard and ShardingEnabled give
            // Standard, the two NotDBMapped variants give NotDBMapped, and MultiSet stays
            // MultiSet. Any other value throws ArgumentOutOfRangeException after the entity tree
            // has already been built and cached.
            switch (bizDescriptor.EmbeddedBizType)
            {
                case Shared.EmbeddedBizTypeEnum.Standard:
                case Shared.EmbeddedBizTypeEnum.ShardingEnabled:
                    embeddedDalType = Shared.EmbeddedDalTypeEnum.Standard;
                    break;

                case Shared.EmbeddedBizTypeEnum.NotDBMapped:
                case Shared.EmbeddedBizTypeEnum.ShardingEnabledNotDBMapped:
                    embeddedDalType = Shared.EmbeddedDalTypeEnum.NotDBMapped;
                    break;

                case Shared.EmbeddedBizTypeEnum.MultiSet:
                    embeddedDalType = Shared.EmbeddedDalTypeEnum.MultiSet;
                    break;

                default:
                    throw new ArgumentOutOfRangeException(nameof(bizDescriptor), bizDescriptor.EmbeddedBizType, "EmbeddedBizType unsupported");
            }

            // The DAL activation is keyed by the biz name and component, but the DAL name is the
            // root entity's name. For a root entity named Order, DalName is Order whatever the biz
            // is called.
            var daltypeInfoActivationInfo = _applicationInfo.CreateDalActivationInfo(bizDescriptor.BizName, bizDescriptor.ComponentName);

            return new DalDescriptor
            {
                DalName = bizDescriptor.EntityRoot.EntityName,
                EmbeddedDalType = embeddedDalType,
                TypeInfoDescriptor = new TypeInfoDescriptor
                {
                    Activation = daltypeInfoActivationInfo
                }
            };
        }

        /// <summary>
        /// The FixupDerivedEntities
        /// </summary>
        private void FixupDerivedEntities()
        {
            if (Logger.IsTraceEnabled())
            {
                Logger.Trace("FixUp Derived entities method has been called.");
            }

            // Only cached entities with a resolved BaseEntityDescriptor are grouped. The key is
            // TypeInfoDescriptor.BaseClassName, which FillEntityDescriptor sets to the metadata
            // base entity name. Entities built with includeRelations false are not cached, so they
            // never take part.
            var derivedEntities =
            from kvp in _cache
            where kvp.Value.TypeInfoDescriptor.BaseEntityDescriptor != null
            let ent = kvp.Value
            group ent by ent.TypeInfoDescriptor.BaseClassName;

            // Every derived entity in the whole cache is visited again on each call, so a child
            // that an earlier fill already linked to its parent is skipped here.
            // DerivedEntities is a plain Collection and does not reject duplicates.
            foreach (var derivedEntity in derivedEntities)
            {
                // The parent is found in the cache by that base name. FillEntity builds the base
                // with the same includeRelations flag as the child, so a cached child's base is
                // cached as well.
                var parent = _cache[derivedEntity.Key];

                foreach (var entityDescriptor in derivedEntity)
                {
                    if (!parent.DerivedEntities.Contains(entityDescriptor))
                    {
                        parent.DerivedEntities.Add(entityDescriptor);
                    }
                }
            }

            if (Logger.IsTraceEnabled())
            {
                Logger.Trace("FixUp Derived entities method has terminated.");
            }
        }

        /// <summary>
        /// The FillEntity
        /// </summary>
        /// <param name="entityName">The entityName<see cref="string"/></param>
        /// <param name="bizDescriptor">The bizDescriptor<see cref="BizDescriptor"/></param>
        /// <param name="includeRelations">The includeRelations<see cref="bool"/></param>
        /// <returns>The <see cref="EntityDescriptor"/></returns>
        private EntityDescriptor FillEntity(string entityName, BizDescriptor bizDescriptor, bool includeRelations = true)
        {
            if (Logger.IsTraceEnabled())
            {
                Logger.Trace("Fill Entity Descriptor method invoked. The entity name is {0} ", entityName);
            }

            EntityDescriptor entityDescriptor;

            // A cached descriptor is returned as it is, whether complete or not. Because
            // CreateEntity caches an entity before its relations are built, a related entity that
            // refers back to it hits this branch, which ends the recursion.
            if (TryGetEntityFromCacheByName(entityName, out entityDescriptor))
            {
                return entityDescriptor;
            }

            if (Logger.IsTraceEnabled())
            {
                Logger.Trace("Entity Descriptor named {0} not found in cache ", entityName);
            }

            var metaEntity = _descriptorLoader.RetrieveMetaEntity(entityName);

            // includeRelations also serves as CreateEntity's addToCache flag. A full build is
            // cached. A relation-free build, as done for external dependents, produces a new
            // uncached descriptor that is built again on every later request.
            entityDescriptor = CreateEntity(metaEntity, bizDescriptor, includeRelations);

            if (!string.IsNullOrEmpty(metaEntity.BaseEntityName))
            {
                // The base entity is filled recursively with the same BizDescriptor and flag. A
                // chain C → B → A therefore resolves depth first, and each base has its own
                // relations filled before this entity's relations. An empty or null BaseEntityName
                // means no base.
                entityDescriptor.TypeInfoDescriptor.BaseEntityDescriptor = FillEntity(metaEntity.BaseEntityName, bizDescriptor, includeRelations);
            }

            if (Logger.IsTraceEnabled())
            {
                Logger.Trace("Fill EntityDescriptor method terminated. The entity name is {0} ", entityName);
            }

            // A relation-free build stops here. It carries properties, the base entity and
            // entity-level descriptions, but no relations and no relation descriptions.
            if (!includeRelations)
            {
                return entityDescriptor;
            }

            // Internal relations are filled before external ones. Both add to the empty relation
            // collections created in FillEntityDescriptor.
            FillInternalRelations(metaEntity, entityDescriptor);
            FillExternalRelations(metaEntity, entityDescriptor);

            if (Logger.IsTraceEnabled())
            {
                Logger.Trace("Fill Internal+RelationsDescriptor terminated. The entity name is {0} ", entityName);
            }

            // The description ids of every internal and external relation where this entity is
            // principal are gathered into one list. Each relation contributes its short
            // description, description and info line ids, so one RetrieveDescriptions call serves
            // them all.
            var collectedItems =
                metaEntity.InternalRelationsWhenPrincipal.Concat(metaEntity.ExternalRelationsWhenPrincipal.Cast<IDescriptionsId>()).ToList();

            var allDescriptionsId = collectedItems.SelectMany(
                m => new[] { m.ShortDescriptionId, m.DescriptionId, m.InfoLineId });

            var collectedValues = _descriptorLoader.RetrieveDescriptions(allDescriptionsId);

            foreach (var item in collectedItems)
            {
                var defaultDescription = item.DefaultDescription;

                // Each relation descriptor is found by the metadata's default description, first
                // among internal relations and then among external ones. It receives descriptions
                // built from the single batch fetched above.
                IRelationDescriptor internalRelation = entityDescriptor.InternalRelations.Find(defaultDescription);

                if (internalRelation != null)
                {
                    internalRelation.Descriptions =
                        MetadataDescriptorMapper.CreateDescriptionFromCollectedValues(item, collectedValues);
                }
                else
                {
                    var externalRelation = entityDescriptor.ExternalRelations.Find(defaultDescription);
                    externalRelation.Descriptions =
                        MetadataDescriptorMapper.CreateDescriptionFromCollectedValues(item, collectedValues);
                }
            }

            if (Logger.IsTraceEnabled())
            {
                Logger.Trace("Fill Internal+RelationsDescriptor descriptions terminated. The entity name is {0} ", entityName);
            }

            return entityDescriptor;
        }

        /// <summary>
        /// The FillExternalRelations
        /// </summary>
        /// <param name="metaEntity">The metaEntity<see cref="MetaEntity"/></param>
        /// <param name="entityDescriptor">The entityDescriptor<see cref="EntityDescriptor"/></param>
        private void FillExternalRelations(MetaEntity metaEntity, EntityDescriptor entityDescriptor)
        {
            if (Logger.IsTraceEnabled())
            {
                Logger.Trace("Fill External Relation method invoked. The entity name is {0} ", metaEntity.EntityName);
            }

            List<Tuple<RelationDescriptor, MetaExternalRelation>> childExternalRelations =
                new List<Tuple<RelationDescriptor, MetaExternalRelation>>();

            // Each external relation where this entity is principal becomes a RelationDescriptor
            // whose dependent entity is built without relations. An entry with the same relation
            // name and dependent entity name as one already present is skipped.
            foreach (var externalRelation in metaEntity.ExternalRelationsWhenPrincipal)
            {
                if (entityDescriptor.ExternalRelations.Any<RelationDescriptor>(r => r.RelationName == externalRelation.ExternalRelationName && r.DependentEntityDescriptor.EntityName == externalRelation.ExternalEntityName))
                {
                    continue;
                }

                AvailableDeserializationLevel relatedDLevel = null;
                // The first available deserialization level of this entity whose name equals the
                // relation's DeserializationName is taken; with no match it stays null.
                // RelatedDLevel is assigned again after the dependent entity is built, from the
                // relation's own RelatedDLevel, and the descriptor keeps that later value.
                foreach (var desLev in entityDescriptor.AvailableDeserializationLevels)
                {
                    if (desLev.DeserializationName == externalRelation.DeserializationName)
                    {
                        relatedDLevel = desLev;
                        break;
                    }
                }

                // DependentMultiplicity is fixed at "1" for every external relation, and a null
                // ExternalNotDBMapped counts as false. The getter and setter codes go through
                // GetModifierFromNumber, so a code outside 0 to 4 aborts the fill.
                var relationDescr = new RelationDescriptor()
                {
                    RelationName = externalRelation.ExternalRelationName,
                    PrincipalMultiplicity = externalRelation.Multiplicity,
                    DependentMultiplicity = "1",
                    IsTyped = externalRelation.IsTyped,
                    TypeName = externalRelation.TypeName,
                    ExternalNotDBMapped = externalRelation.ExternalNotDBMapped ?? false,
                    PrincipalNavigationPropertyName = externalRelation.PrincipalNavigationPropertyName,
                    RelatedDLevel = relatedDLevel,
                    IsFreeExtension = externalRelation.IsFreeExtension,
                    ExternalBizHandlerName = externalRelation.ExternalBizHandlerName,
                    PrincipalNavigationPropertyGetModifier = GetModifierFromNumber(externalRelation.ExternalNavigationPropertyGetterModifier),
                    PrincipalNavigationPropertySetModifier = GetModifierFromNumber(externalRelation.ExternalNavigationPropertySetterModifier)
                };

                // The two association lists are filled in step below, so position i in the
                // principal list pairs with position i in the dependent list.
                relationDescr.PrincipalAssociationProperties = new PropertyDescriptorCollection();
                relationDescr.DependentAssociationProperties = new PropertyDescriptorCollection();

                // The principal side is set before the property loop, because that loop resolves
                // principal property names on this entity.
                relationDescr.PrincipalEntityDescriptor = entityDescriptor;

                // The pushed name is popped by the first non-cached entity built later that has no
                // CertainlyBizName and no BizDescriptor. If the dependent entity comes from the
                // cache or has its own biz name, the name is removed once the dependent entity
                // has been built.
                var externalBizHandlerCount = _externalBizHandler.Count;
                if (!string.IsNullOrEmpty(relationDescr.ExternalBizHandlerName))
                {
                    _externalBizHandler.Push(relationDescr.ExternalBizHandlerName);
                }

                // The dependent is built with no BizDescriptor and without relations, so it is not
                // cached unless it was already. Its BizNames come from its CertainlyBizName or
                // from the handler name pushed above, and its component is looked up through the
                // loader.
                relationDescr.DependentEntityDescriptor = FillEntity(externalRelation.ExternalEntityName, null, false);
                // The count comparison shows whether the pushed name is still on the stack.
                // Popping only in that case leaves names pushed by outer relations in place.
                // Example: the count is 0 before, the push makes it 1, and if the dependent popped
                // the name the count is back to 0, so nothing more is popped.
                if (_externalBizHandler.Count > externalBizHandlerCount)
                {
                    _externalBizHandler.Pop();
                }
                // FillDeserializationLevel returns null for a null level, so a relation without
                // RelatedDLevel ends up with none.
                relationDescr.RelatedDLevel = FillDeserializationLevel<AvailableDeserializationLevel>(externalRelation.RelatedDLevel);

                // Removed relation properties are left out and add no pair to either association
                // list.
                var availableExternalRelationElements =
                    externalRelation.RelationProperties.Where(
                        xp => !xp.IsRemoved);

                foreach (var extProp in availableExternalRelationElements)
                {
                    // Each name is resolved on its own side. A name missing on either entity is
                    // logged at error level and throws ArgumentException naming metaEntity, which
                    // stops the whole fill.
                    var principalPropertyDescriptor = (PropertyDescriptor) EntityExtension.GetPropertyFromName(
                        relationDescr.PrincipalEntityDescriptor,
                        extProp.PrincipalPropertyName);
                    if (principalPropertyDescriptor == null)
                    {
                        var message = string.Format("PrincipalAssociationProperty '{0}' null", extProp.PrincipalPropertyName);
                        if (Logger.IsErrorEnabled())
                        {
                            Logger.Error(message);
                        }

                        throw new ArgumentException(message, nameof(metaEntity));
                    }

                    var dependentPropertyDescriptor = (PropertyDescriptor) EntityExtension.GetPropertyFromName(
                        relationDescr.DependentEntityDescriptor,
                        extProp.ExternalPropertyName);
                    if (dependentPropertyDescriptor == null)
                    {
                        var message = string.Format("DependentAssociationProperty '{0}' null", extProp.ExternalPropertyName);
                        if (Logger.IsErrorEnabled())
                        {
                            Logger.Error(message);
                        }

                        throw new ArgumentException(message, nameof(metaEntity));
                    }

                    relationDescr.PrincipalAssociationProperties.Add(principalPropertyDescriptor);
                    relationDescr.DependentAssociationProperties.Add(dependentPropertyDescriptor);
                }

                // The relation is added only after all its property pairs have resolved, so a
                // failing pair leaves no half-built relation in the collection.
                entityDescriptor.ExternalRelations.Add(relationDescr);
            }

            foreach (var childExternalRelation in childExternalRelations)
            {
                var relationDescriptor = childExternalRelation.Item1;

                var parent = childExternalRelation.Item2;
                var ed = entityDescriptor.ExternalRelations.SingleOrDefault<RelationDescriptor>(er => er.DependentEntityDescriptor.EntityName == parent.ExternalEntityName &&
                                                                                er.RelationName == parent.ExternalRelationName);

                ed.AddChildRelation(relationDescriptor);
            }

            if (Logger.IsTraceEnabled())
            {
                Logger.Trace("Fill Entity Descriptor method execution has terminated. The entity name is {0} ", metaEntity.EntityName);
            }
        }

        /// <summary>
        /// The GetModifierFromNumber
        /// </summary>
        /// <param name="num">The num<see cref="int"/></param>
        /// <returns>The <see cref="Modifier"/></returns>
        private Modifier GetModifierFromNumber(int num)
        {
            Modifier modificatore = Modifier.Public;
            // The codes map as 0 Public, 1 Protected, 2 Private, 3 Friend and 4 ProtectedFriend.
            // For example, a stored setter code of 2 gives Modifier.Private. Any other code throws
            // ArgumentOutOfRangeException, so one bad code fails the whole descriptor build.
            switch (num)
            {
                case 0:
                    modificatore = Modifier.Public;
                    break;

                case 1:
                    modificatore = Modifier.Protected;
                    break;

                case 2:
                    modificatore = Modifier.Private;
                    break;

                case 3:
                    modificatore = Modifier.Friend;
                    break;

                case 4:
                    modificatore = Modifier.ProtectedFriend;
                    break;

                default:
                    throw new ArgumentOutOfRangeException(nameof(num));
            }

            return modificatore;
        }

        /// <summary>
        /// The FillInternalRelations
        /// </summary>
        /// <param name="metaEntity">The metaEntity<see cref="MetaEntity"/></param>
        /// <param name="entityDescriptor">The entityDescriptor<see cref="EntityDescriptor"/></param>
        private void FillInternalRelations(MetaEntity metaEntity, EntityDescriptor entityDescriptor)
        {
            if (Logger.IsTraceEnabled())
            {
                Logger.Trace("Fill Internal relation method invoked. The entity name is {0} ", metaEntity.EntityName);
            }

            // Each internal relation where this entity is principal becomes a RelationDescriptor.
            // One whose name and dependent entity name match a relation already present is
            // skipped.
            foreach (var internalRel in metaEntity.InternalRelationsWhenPrincipal)
            {
                if (entityDescriptor.InternalRelations.Any<RelationDescriptor>(
                    r =>
                        r.RelationName == internalRel.InternalRelationName
                        && r.DependentEntityDescriptor.EntityName == internalRel.DependentEntityName))
                {
                    continue;
                }

                if (entityDescriptor.InternalRelations.Any<RelationDescriptor>(
                    r =>
                        r.RelationName == internalRel.InternalRelationName
                        && r.DependentEntityDescriptor.EntityName == internalRel.DependentEntityName))
                {
                    continue;
                }

                // Unlike external relations, internal ones take both multiplicities from metadata.
                // The Parent navigation values in the metadata fill the dependent-side navigation
                // name and its getter and setter modifiers.
                var relationDescr = new RelationDescriptor()
                {
                    RelationName = internalRel.InternalRelationName,
                    PrincipalMultiplicity = internalRel.PrincipalMultiplicity,
                    DependentMultiplicity = internalRel.DependentMultiplicity,
                    PrincipalNavigationPropertyName = internalRel.PrincipalNavigationPropertyName,
                    DependentNavigationPropertyName = internalRel.ParentNavigationPropertyName,
                    IsFreeExtension = internalRel.IsFreeExtension,
                    ExcludeForeignKeyOnEntity = internalRel.ExcludeForeignKeyOnEntity,
                    PrincipalNavigationPropertyGetModifier = GetModifierFromNumber(internalRel.PrincipalNavigationPropertyGetterModifier),
                    PrincipalNavigationPropertySetModifier = GetModifierFromNumber(internalRel.PrincipalNavigationPropertySetterModifier),
                    DependentNavigationPropertyGetModifier = GetModifierFromNumber(internalRel.ParentNavigationPropertyGetterModifier),
                    DependentNavigationPropertySetModifier = GetModifierFromNumber(internalRel.ParentNavigationPropertySetterModifier)
                };

                relationDescr.PrincipalAssociationProperties = new PropertyDescriptorCollection();
                relationDescr.DependentAssociationProperties = new PropertyDescriptorCollection();

                relationDescr.PrincipalEntityDescriptor = entityDescriptor;
                // The dependent is filled fully with the principal's BizDescriptor, so it is
                // cached and its own relations are built recursively. If it is already cached,
                // that descriptor is reused even when it was made with another BizDescriptor.
                relationDescr.DependentEntityDescriptor = FillEntity(internalRel.DependentEntityName, entityDescriptor.BizDescriptor);

                var availableInternalRelationElements =
                    internalRel.RelationProperties.Where(
                        ip => !ip.IsRemoved);

                // Each non-removed property adds a principal and a dependent descriptor at the
                // same position. Unlike the external path, an unresolved name throws
                // ArgumentException without logging first.
                foreach (var intProp in availableInternalRelationElements)
                {
                    var principalPropertyDescriptor = (PropertyDescriptor) EntityExtension.GetPropertyFromName(
                        relationDescr.PrincipalEntityDescriptor,
                        intProp.PrincipalPropertyName);
                    if (principalPropertyDescriptor == null)
                    {
                        throw new ArgumentException($"PrincipalAssociationProperty '{intProp.PrincipalPropertyName}' null", nameof(metaEntity));
                    }

                    var dependentPropertyDescriptor = (PropertyDescriptor) EntityExtension.GetPropertyFromName(
                        relationDescr.DependentEntityDescriptor,
                        intProp.DependentPropertyName);
                    if (dependentPropertyDescriptor == null)
                    {
                        throw new ArgumentException($"DependentAssociationProperty '{intProp.DependentPropertyName}' null", nameof(metaEntity));
                    }

                    relationDescr.PrincipalAssociationProperties.Add(principalPropertyDescriptor);
                    relationDescr.DependentAssociationProperties.Add(dependentPropertyDescriptor);
                }

                entityDescriptor.InternalRelations.Add(relationDescr);
            }

            if (Logger.IsTraceEnabled())
            {
                Logger.Trace("Fill Internal relation method terminated correctly. The entity name is {0}", metaEntity.EntityName);
            }
        }

        /// <summary>
        /// The CreateEntity
        /// </summary>
        /// <param name="metaEntity">The metaEntity<see cref="MetaEntity"/></param>
        /// <param name="bizDescriptor">The bizDescriptor<see cref="BizDescriptor"/></param>
        /// <param name="addToCache">The addToCache<see cref="bool"/></param>
        /// <returns>The <see cref="EntityDescriptor"/></returns>
        private EntityDescriptor CreateEntity(MetaEntity metaEntity, BizDescriptor bizDescriptor, bool addToCache)
        {
            if (Logger.IsTraceEnabled())
            {
                Logger.Trace("Creating a new entity with name {0}", metaEntity.EntityName);
            }

            // Only BizDescriptor is set before FillEntityDescriptor runs, because that method
            // reads it to choose biz names and component names.
            var descr = new EntityDescriptor();

            descr.BizDescriptor = bizDescriptor;

            FillEntityDescriptor(descr, metaEntity);

            // IsFreeExtension is true when the metadata has an ExtendedAttributesType. In that
            // case the provider supplies the Properties collection, which replaces the one
            // FillEntityDescriptor built.
            if (descr.IsFreeExtension)
            {
                FillEntityDescriptorAttributiEstesi(descr, metaEntity);
            }

            if (addToCache)
            {
                // Dictionary.Add throws on a duplicate key, so creating an entity that is already
                // cached fails. FillEntity and GetAllEntities avoid this by checking the cache
                // first.
                _cache.Add(descr.EntityName, descr);
            }

            if (Logger.IsTraceEnabled())
            {
                Logger.Trace("Creation of a new entity with name {0} succeeded", metaEntity.EntityName);
            }

            return descr;
        }

        /// <summary>
        /// The FillEntityDescriptor
        /// </summary>
        /// <param name="entityDescriptor">The entityDescriptor<see cref="EntityDescriptor"/></param>
        /// <param name="metaEntity">The metaEntity<see cref="MetaEntity"/></param>
        private void FillEntityDescriptor(EntityDescriptor entityDescriptor, MetaEntity metaEntity)
        {
            if (Logger.IsTraceEnabled())
            {
                Logger.Trace("Fill entity Descriptor method invoked. Entity name {0}", metaEntity.EntityName);
            }

            // A null HierarchyType becomes enum value 0. TPHDiscriminatorValue and
            // ExtendedAttributesType are copied unchanged.
            entityDescriptor.EntityName = metaEntity.EntityName;
            entityDescriptor.IsFreeExtension = metaEntity.ExtendedAttributesType != null;
            entityDescriptor.ExtendedAttributesType = metaEntity.ExtendedAttributesType;
            entityDescriptor.TPHDiscriminatorValue = metaEntity.TPHDiscriminatorValue;
            entityDescriptor.HierarchyType = (HierarchyType)(metaEntity.HierarchyType ?? 0);

            // Each metadata deserialization level becomes a new AvailableDeserializationLevel with
            // the same name and level. FillExternalRelations later matches relations to these
            // levels by name.
            foreach (var metaDeserializationLevel in metaEntity.AvailableDeserializationsLevels)
            {
                var item = FillDeserializationLevel<AvailableDeserializationLevel>(metaDeserializationLevel);
                entityDescriptor.AvailableDeserializationLevels.Add(item);
            }

            entityDescriptor.DerivedEntities = new Collection<EntityDescriptor>();
            entityDescriptor.Properties = new PropertyDescriptorCollection();
            // EntityElements is read into a list once because it is walked twice: once to build
            // properties and once to gather description ids.
            var collectedItems = metaEntity.EntityElements.ToList();

            foreach (var item in collectedItems)
            {
                // Nullable metadata values are cast to nullable enums and stay null when absent,
                // except MaxLength, where null becomes 0. AutoFillChar keeps only the first
                // character of the stored string, so "xy" gives 'x'.
                var prop = new PropertyDescriptor
                {
                    EntityName = item.EntityName,
                    PropertyName = item.PropertyName,
                    IsKey = item.IsEntityKey,
                    Order = item.NumOrder,
                    Mandatory = item.Mandatory,
                    DefaultValue = item.DefaultValue,
                    IsDescription = item.IsDescription,
                    ConcurencyStrategy = (OptimisticConcurrencyStrategy?)item.ConcurencyStrategy,
                    PropertyDomainInfo = new PropertyDomainInfo
                    {
                        AllowedChars = (DomainModel.AllowedChars?)item.AllowedChars,
                        AutoFillChar = item.AutoFillChar == null ? (char?)null : item.AutoFillChar[0],
                        AutoTrimMode = (DomainModel.TrimTypes?)item.AutoTrimMode,
                        CompareToZero = (CompareToZeroEnum?)item.ComparableToZero,
                        CurrencyLink = (CurrencyTypeEnum?)item.CurrencyLink,
                        Scale = item.Scale,
                        GEType = (FormatTypeEnum)item.GEType,
                        MaxLength = item.MaxLength ?? 0,
                        StringCaseType = (StringCaseTypeEnum?)item.StringCaseType,
                        SystemTypeName = item.PropertyType,
                        RangeName = item.RangeName,
                        EntityCurrencyPath = item.EntityCurrencyPath,
                        MinValue = item.MinValue,
                        MaxValue = item.MaxValue
                    },
                    GetModifier = GetModifierFromNumber(item.GetterModifier),
                    SetModifier = GetModifierFromNumber(item.SetterModifier)
                };

                // A mapped property gets a DB descriptor. A mapping marked removed is logged at
                // error level and throws AlyCEException with MetaDataIsRemoved, which aborts the
                // entity.
                if (item.MetaEntityMap != null)
                {
                    if (item.MetaEntityMap.IsRemoved)
                    {
                        if (Logger.IsErrorEnabled())
                        {
                            Logger.Error("The meta property has been removed, Impossible to proceed");
                        }

                        throw new Common.Exceptions.AlyCEException(
                            Common.Messages.MessageCodes.MetaDataIsRemoved,
                            new[] { $"Property Mapping {item.PropertyName}" });
                    }

                    // Missing map flags fall back to the property's own values: AllowDBNull
                    // defaults to the opposite of Mandatory, and IsDbKey defaults to IsEntityKey.
                    // For a mandatory key property with AllowNull and PrimaryKey both null,
                    // AllowDBNull is false and IsDbKey is true.
                    prop.PropertyDBMapDescriptor = new PropertyDBMapDescriptor
                    {
                        AllowDBNull = item.MetaEntityMap.AllowNull ?? !item.Mandatory,
                        FieldName = item.MetaEntityMap.FieldName,
                        IsDbKey = item.MetaEntityMap.PrimaryKey ?? item.IsEntityKey,
                        TableName = item.MetaEntityMap.TableName,
                        DbTypeName = item.MetaEntityMap.TypeName
                    };

                    prop.PropertyDBMapDescriptor.FieldStoreType = (FieldStoreType)item.MetaEntityMap.FieldStoreType;
                }

                // The property named by TPHPropertyName is held apart as TPHPropertyDescriptor and
                // left out of Properties. When TPHPropertyName is null, every property goes into
                // Properties.
                if (metaEntity.TPHPropertyName == null || metaEntity.TPHPropertyName != prop.PropertyName)
                {
                    entityDescriptor.Properties.Add(prop);
                }
                else
                {
                    entityDescriptor.TPHPropertyDescriptor = prop;
                }
            }

            // The entity record itself implements IDescriptionsId, so its own three ids join those
            // of its elements and one RetrieveDescriptions call serves both. With n elements, 3n +
            // 3 ids are requested.
            var allDescriptionsId = collectedItems.Concat(new IDescriptionsId[] { metaEntity })
                .SelectMany(m => new[] { m.ShortDescriptionId, m.DescriptionId, m.InfoLineId });

            var collectedValues = _descriptorLoader.RetrieveDescriptions(allDescriptionsId);

            foreach (var entityElement in collectedItems)
            {
                var defaultDescription = entityElement.DefaultDescription;

                // The lookup is by default description on Properties, and the TPH discriminator
                // property is not in that list, so it gets its descriptions directly.
                if (metaEntity.TPHPropertyName != null && metaEntity.TPHPropertyName == entityElement.PropertyName)
                {
                    entityDescriptor.TPHPropertyDescriptor.Descriptions =
                        MetadataDescriptorMapper.CreateDescriptionFromCollectedValues(entityElement, collectedValues);
                    continue;
                }

                // Each remaining element's descriptor is found in Properties by the element's
                // default description.
                entityDescriptor.Properties.Find(defaultDescription).Descriptions =
                    MetadataDescriptorMapper.CreateDescriptionFromCollectedValues(entityElement, collectedValues);
            }

            // The relation collections start empty here. FillEntity adds to them only for full
            // builds.
            entityDescriptor.Descriptions = MetadataDescriptorMapper.CreateDescriptionFromCollectedValues(metaEntity, collectedValues);
            entityDescriptor.InternalRelations = new RelationDescriptorCollection();
            entityDescriptor.ExternalRelations = new RelationDescriptorCollection();

            // Biz names are chosen in this order: the metadata's CertainlyBizName, then the given
            // BizDescriptor's name, then a handler name popped from the stack. When none applies,
            // BizNames is not assigned here. The pop here is what consumes a name pushed by
            // FillExternalRelations.
            if (string.IsNullOrEmpty(metaEntity.CertainlyBizName))
            {
                if (entityDescriptor.BizDescriptor != null)
                {
                    entityDescriptor.BizNames = new BizNameCollection { entityDescriptor.BizDescriptor.BizName };
                }
                else if (_externalBizHandler.Count > 0)
                {
                    var bizName = _externalBizHandler.Pop();
                    entityDescriptor.BizNames = new BizNameCollection { bizName };
                }
            }
            else
            {
                entityDescriptor.BizNames = new BizNameCollection { metaEntity.CertainlyBizName };
            }

            // Without a BizDescriptor, the component comes from the loader. Biz names are tried in
            // order and the first that yields a non-empty component name wins. componentName stays
            // null when none does, and it is passed to the activation factories that way.
            if (entityDescriptor.BizDescriptor == null)
            {
                string componentName = null;
                foreach (var bizName in entityDescriptor.BizNames)
                {
                    componentName = _descriptorLoader.FindComponentNameFromBizName(bizName);
                    if (!string.IsNullOrEmpty(componentName))
                    {
                        break;
                    }
                }

                entityDescriptor.TypeInfoDescriptor = new TypeInfoDescriptor
                {
                    Activation = _applicationInfo.CreateEntityActivationInfo(metaEntity.EntityName, componentName),
                    BaseClassName = metaEntity.BaseEntityName
                };

                entityDescriptor.TypeKeyInfoDescriptor = new TypeInfoDescriptor
                {
                    Activation = _applicationInfo.CreateKeyActivationInfo(metaEntity.EntityName, componentName)
                };

                entityDescriptor.TypeSetInfoDescriptor = new TypeInfoDescriptor
                {
                    Activation = _applicationInfo.CreateSetActivationInfo(metaEntity.EntityName, componentName)
                };
            }
            else
            {
                // With a BizDescriptor, its component name is used for the entity, key and set
                // activations whatever CertainlyBizName says. Only BizNames reflects
                // CertainlyBizName.
                entityDescriptor.TypeInfoDescriptor = new TypeInfoDescriptor
                {
                    Activation =
                           _applicationInfo.CreateEntityActivationInfo(
                                   metaEntity.EntityName,
                                   entityDescriptor.BizDescriptor.ComponentName),
                    BaseClassName = metaEntity.BaseEntityName
                };

                entityDescriptor.TypeKeyInfoDescriptor = new TypeInfoDescriptor
                {
                    Activation =
                           _applicationInfo.CreateKeyActivationInfo(
                                   metaEntity.EntityName,
                                   entityDescriptor.BizDescriptor.ComponentName)
                };

                entityDescriptor.TypeSetInfoDescriptor = new TypeInfoDescriptor
                {
                    Activation =
                           _applicationInfo.CreateSetActivationInfo(
                                   metaEntity.EntityName,
                                   entityDescriptor.BizDescriptor.ComponentName)
                };
            }

            // The numeric metadata type is cast directly. Only Linked triggers extra work: the
            // linked properties are fetched by entity name from the DescriptorProvider singleton
            // and cast to PropertyDescriptorCollection.
            entityDescriptor.EmbeddedEntityType = (Shared.EmbeddedEntityTypeEnum)metaEntity.EmbeddedEntityType;

            if (entityDescriptor.EmbeddedEntityType == Shared.EmbeddedEntityTypeEnum.Linked)
            {
                IDescriptorProvider descriptorProvider = DescriptorProvider.Instance;
                entityDescriptor.PropertiesLinked = (PropertyDescriptorCollection)descriptorProvider.GetLinkedProperties(entityDescriptor.EntityName);
            }

            // OrderingInfos always starts as a new empty collection, and nothing in this mapper
            // adds to it.
            entityDescriptor.OrderingInfos = new OrderingInfoDescriptorCollection();
        }

        /// <summary>
        /// The FillEntityDescriptorAttributiEstesi
        /// </summary>
        /// <param name="entityDescriptor">The entityDescriptor<see cref="IEntityDescriptor"/></param>
        /// <param name="metaEntity">The metaEntity<see cref="MetaEntity"/></param>
        private void FillEntityDescriptorAttributiEstesi(IEntityDescriptor entityDescriptor, MetaEntity metaEntity)
        {
            if (Logger.IsTraceEnabled())
            {
                Logger.Trace("Fill entity Descriptor method invoked. Entity name {0}", metaEntity.EntityName);
            }

            // The singleton provider builds the extended properties from the descriptor and the
            // metadata's ExtendedAttributesType. Its result is assigned to
            // entityDescriptor.Properties, so the descriptor no longer refers to the collection
            // built from EntityElements.
            IDescriptorProvider descriptorProvider = DescriptorProvider.Instance;
            entityDescriptor.Properties = descriptorProvider.GetPropertiesAttributiEstesi(
                     entityDescriptor,
                     metaEntity.ExtendedAttributesType);
        }

        /// <summary>
        /// The CreateDescriptionFromCollectedValues
        /// </summary>
        /// <param name="item">The item<see cref="IDescriptionsId"/></param>
        /// <param name="collectedValues">The collectedValues<see cref="IList{ThesaurusItem}"/></param>
        /// <returns>The <see cref="IDescriptions"/></returns>
        private static IDescriptions CreateDescriptionFromCollectedValues(IDescriptionsId item, IList<Shared.Messages.ThesaurusItem> collectedValues)
        {
            // A non-empty default description is required because it is the fallback for all three
            // texts.
            if (item == null)
            {
                throw new ArgumentNullException(nameof(item));
            }

            if (collectedValues == null)
            {
                throw new ArgumentNullException(nameof(collectedValues));
            }

            var defaultDescription = item.DefaultDescription;

            if (string.IsNullOrEmpty(defaultDescription))
            {
                throw new ArgumentException("DefaultDescription should be not null");
            }

            IDescriptions result = new Descriptions();

            // Each of the three ids is handled on its own. Null or 0 means no thesaurus entry, and
            // the default description is used; otherwise SafeGetDescription looks it up. With
            // ShortDescriptionId null, DescriptionId 7 and InfoLineId 0, only Description can
            // differ from the default.
            if (item.ShortDescriptionId == null || item.ShortDescriptionId == 0)
            {
                result.ShortDescription = defaultDescription;
            }
            else
            {
                result.ShortDescription = MetadataDescriptorMapper.SafeGetDescription(
                    collectedValues,
                    defaultDescription,
                    item.ShortDescriptionId.Value);
            }

            if (item.DescriptionId == null || item.DescriptionId == 0)
            {
                result.Description = defaultDescription;
            }
            else
            {
                result.Description = MetadataDescriptorMapper.SafeGetDescription(
                    collectedValues,
                    defaultDescription,
                    item.DescriptionId.Value);
            }

            if (item.InfoLineId == null || item.InfoLineId == 0)
            {
                result.InfoLine = defaultDescription;
            }
            else
            {
                result.InfoLine = MetadataDescriptorMapper.SafeGetDescription(
                     collectedValues,
                     defaultDescription,
                     item.InfoLineId.Value);
            }

            return result;
        }

        /// <summary>
        /// The SafeGetDescription
        /// </summary>
        /// <param name="items">The items<see cref="IEnumerable{ThesaurusItem}"/></param>
        /// <param name="defaultDescription">The defaultDescription<see cref="string"/></param>
        /// <param name="key">The key<see cref="long"/></param>
        /// <returns>The <see cref="string"/></returns>
        private static string SafeGetDescription(IEnumerable<Shared.Messages.ThesaurusItem> items, string defaultDescription, long key)
        {
            // An entry counts only if it has the requested key, no IdVoceTS value and Pers false.
            // No match gives the fallback text, exactly one gives its Value, and two or more throw
            // ArgumentException naming the key.
            var itemsFound = items.Where(i => i.Key == key).Where(i => !i.IdVoceTS.HasValue && !i.Pers).ToList();

            if (itemsFound.Count == 0)
            {
                return defaultDescription;
            }

            if (itemsFound.Count == 1)
            {
                return itemsFound.Single().Value;
            }

            throw new ArgumentException($"more than a default value found for key: {key}", nameof(key));
        }

        /// <summary>
        /// Fills the deserialization level.
        /// </summary>
        /// <typeparam name="TOutput">The type of the resulting deserialization level.</typeparam>
        /// <param name="metaDeserializationLevel">Deserialization level.</param>
        /// <param name="mapper">Optional mapper between  external <see cref="MetaEntityDeserializationLevel"/> and <typeparamref name="TOutput"/>.</param>
        /// <returns>An instance of <typeparamref name="TOutput"/> representing <paramref name="metaDeserializationLevel"/>.</returns>
        private TOutput FillDeserializationLevel<TOutput>(
            MetaEntityDeserializationLevel metaDeserializationLevel,
            Action<MetaEntityDeserializationLevel, TOutput> mapper = null)
            where TOutput : class, IAvailableDeserializationLevel, new()
        {
            // A null level yields null, which lets callers pass an optional relation level
            // straight through.
            if (metaDeserializationLevel == null)
            {
                return null;
            }

            if (Logger.IsTraceEnabled())
            {
                Logger.Trace("Fill Deserialization level Descriptor method invoked. DLevel name {0}", metaDeserializationLevel.DeserializationName);
            }

            // Only the name and level are copied. An optional mapper can then set further members
            // on the new instance; both calls in this class omit it.
            var result = new TOutput
            {
                DeserializationName = metaDeserializationLevel.DeserializationName,
                DeserializationLevel = metaDeserializationLevel.DeserializationLevel
            };

            mapper?.Invoke(metaDeserializationLevel, result);

            if (Logger.IsTraceEnabled())
            {
                Logger.Trace("Creation of Deserialization level Descriptor {0} completed", metaDeserializationLevel.DeserializationName);
            }

            return result;
        }

        /// <summary>
        /// Returns the entity if it exists in cache.
        /// </summary>
        /// <param name="entityName">The conventional entity name.</param>
        /// <param name="entity">Output parameter containing the specified entity,
        /// but only if <paramref name="entityName"/> is exists in cache; otherwise it contains null.</param>
        private bool TryGetEntityFromCacheByName(string entityName, out EntityDescriptor entity)
        {
            if (Logger.IsTraceEnabled())
            {
                Logger.Trace("Check if entity {0} exists in cache", entityName);
            }

            // A null entityName makes Dictionary.ContainsKey throw ArgumentNullException. A hit
            // returns the stored instance itself, so changes made to it are seen by every later
            // lookup.
            if (_cache.ContainsKey(entityName))
            {
                if (Logger.IsTraceEnabled())
                {
                    Logger.Trace("Entity {0} is already present in cache", entityName);
                }

                entity = _cache[entityName];
                return true;
            }

            entity = null;
            return false;
        }

        /// <summary>
        /// The GetAllEntities
        /// </summary>
        /// <param name="fillEntities">The fillEntities<see cref="bool"/></param>
        /// <returns>The <see cref="List{EntityDescriptor}"/></returns>
        public List<EntityDescriptor> GetAllEntities(bool fillEntities)
        {
            if (Logger.IsTraceEnabled())
            {
                Logger.Trace("Get all entities method invoked");
            }

            // The capacity is only a size hint taken from the current cache.
            var result = new List<EntityDescriptor>(_cache.Count);
            // One placeholder BizDescriptor, with component FakeComponent, is shared by every
            // entity created in this call. CreateEntity therefore takes biz names and activation
            // components from it rather than from the loader.
            var fakeDesc = new BizDescriptor
            {
                ComponentName = "FakeComponent"
            };

            foreach (var metaEntity in _descriptorLoader.FindAllEntities(fillEntities))
            {
                // BizName changes on the shared instance. An entity without CertainlyBizName gets
                // BizNames from the last non-empty CertainlyBizName seen before it. Example: A has
                // B1 and C has none, so C's BizNames is B1; a later D with B2 makes
                // BizDescriptor.BizName B2 for A, C and D.
                if (!string.IsNullOrEmpty(metaEntity.CertainlyBizName))
                {
                    fakeDesc.BizName = metaEntity.CertainlyBizName;
                }

                EntityDescriptor ent;
                // Cached entities are reused as they are. New ones are created and cached without
                // relations or base descriptor, so a later FillEntity for the same name returns
                // this lighter descriptor.
                if (!TryGetEntityFromCacheByName(metaEntity.EntityName, out ent))
                {
                    ent = CreateEntity(metaEntity, fakeDesc, true);
                }

                result.Add(ent);
            }

            // The fixup covers every cached derived entity, including ones from earlier biz fills.
            // Entities created above have no BaseEntityDescriptor, so they are not grouped.
            FixupDerivedEntities();

            if (Logger.IsTraceEnabled())
            {
                Logger.Trace("Get all entities method completed successfully");
            }

            return result;
        }

        /// <summary>
        /// Looks up a property of a biz's root entity by database column name. It goes through the
        /// DescriptorProvider singleton rather than this mapper's own cache.
        /// </summary>
        public static IPropertyDescriptor GetPropertyDescriptorsByFieldDbName(string bizName, string columnDbName)
        {
            IFullDescriptorProvider descriptorProvider = DescriptorProvider.Instance;

            var bizDescriptor = descriptorProvider.FindDescriptorsFromBizName(bizName);
            // The root entity descriptor is fetched again by the root entity name from the biz
            // descriptor, so the search runs over the provider's root descriptor.
            IEntityDescriptor entityRootDescriptor = descriptorProvider.FindDescriptorsFromRootEntityName(bizDescriptor.EntityRoot.EntityName);
            // Column names are compared with string ==, which is ordinal and case-sensitive, so
            // "CODE" does not match "Code". The first matching property is returned.
            foreach (var property in entityRootDescriptor.Properties)
            {
                // A property without PropertyDBMapDescriptor is skipped. Only the root entity is
                // searched, and null is returned when no column matches.
                if (property.PropertyDBMapDescriptor != null && columnDbName == property.PropertyDBMapDescriptor.FieldName)
                {
                    return property;
                }
            }

            return null;
        }

        #endregion
    }
}
