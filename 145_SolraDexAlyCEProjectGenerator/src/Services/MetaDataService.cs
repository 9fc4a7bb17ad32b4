/*
 * Answers metadata queries about groups, components, biz names, entities and relations through a
 * lazily created descriptor data-access object, and removes the biz names listed as skipped in the
 * application options. Entity descriptors are cached by entity name and assembly name mappings by
 * biz name, in static dictionaries shared by every caller. The multiplicity helpers rework a
 * relation's declared multiplicity using which association properties are database keys or
 * nullable columns. BuildComponentDependencyTree turns every valid component into a graph vertex,
 * with edges to the components its typed external relations point at, and clears both caches
 * first. GetComponentDependencyTree returns the graph stored by the last full build, or null
 * before one has run.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using QuikGraph;
using SolraDex.AlyCE.Dal.MetaData;
using SolraDex.AlyCE.DeveloperSettings;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.EdmxGenerator;
using SolraDex.AlyCE.MetaData;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.MetaData.DescriptorsProvider;
using SolraDex.AlyCE.MetaData.SupportInfo;
using SolraDex.AlyCE.MetaData.TPH;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.ProjectGenerator.Config;
using SolraDex.AlyCE.ProjectGenerator.Exceptions;
using SolraDex.AlyCE.ProjectGenerator.Extension;
using SolraDex.AlyCE.ProjectGenerator.Extension.Metadata;
using SolraDex.AlyCE.ProjectGenerator.Model;
using SolraDex.AlyCE.ProjectGenerator.Model.Dependency;

namespace SolraDex.AlyCE.ProjectGenerator.Services
{
    internal static class MetaDataService
    {
        /// <summary>
        /// Reads through whichever Lazy is current, so after ResetDal swaps the Lazy, the next
        /// access builds a fresh DescriptorsDal instead of reusing the old one.
        /// </summary>
        private static IDescriptorsDal DescriptorProvider
        {
            get { return _lazyDescriptorProvider.Value; }
        }

        /// <summary>
        /// Used by IsMultiRelationFk to drop relations that GetChildInternalRelationsForEntity
        /// reports more than once.
        /// </summary>
        private static readonly RelationComparer RelCmp = new RelationComparer();

        /// <summary>
        /// Keyed by biz name. BuildComponentDependencyTree fills it with each component's main biz,
        /// and GetAssemblyMappingFromBizName fills it on demand. It is cleared only at the start of
        /// a build, not by ResetDal.
        /// </summary>
        private static readonly Dictionary<string, AssemblyNameMapping> AssemblyMappings = new Dictionary<string, AssemblyNameMapping>();

        /// <summary>
        /// Set only by the full build in BuildComponentDependencyTree. A single-component build
        /// returns its graph without storing it here.
        /// </summary>
        private static ProjectDependencyGraph<ComponentNode> _graph;

        /// <summary>
        /// Keyed by entity name. Lookups store every entity of a found subtree, not only the
        /// requested one, so a later hit may return a descendant that was cached while a different
        /// entity was being resolved.
        /// </summary>
        private static readonly Dictionary<string, IEntityDescriptor> EntityDescriptorCache =
            new Dictionary<string, IEntityDescriptor>();

        /// <summary>
        /// Not readonly because ResetDal replaces it to force a new data-access instance.
        /// </summary>
        private static Lazy<IDescriptorsDal> _lazyDescriptorProvider = new Lazy<IDescriptorsDal>(() => new DescriptorsDal());

        /// <summary>
        /// The skipped list is read from the options once, on first use. Later changes to the
        /// options are not picked up, and ResetDal does not reload it.
        /// </summary>
        private static readonly Lazy<IList<string>> LazyInvalidBiz = new Lazy<IList<string>>(InitializeSkippedBiz);
        

        private static IList<string> InvalidBiz
        {
            get { return LazyInvalidBiz.Value; }
        }

        /// <summary>
        /// Keeps only the names. IsBizValid compares against them with the default, case-sensitive
        /// string equality of List.Contains.
        /// </summary>
        private static IList<string> InitializeSkippedBiz()
        {
            return ApplicationOptions.Component.BizSettings.SkippedBiz.Select(be => be.Name).ToList();
        }

        #region BizTools

        /// <summary>
        /// Walks every valid biz of every component, flattens each entity tree and keeps the first
        /// descriptor seen for each entity name. The result is materialized as an array, so
        /// enumerating it again does not query the provider again.
        /// </summary>
        internal static IEnumerable<IEntityDescriptor> GetAllEntities()
        {
            return GetAllBizList().Select(b => GetBizFromName(b).EntityRoot)
                .SelectMany(eRoot => eRoot.GetAllEntities()).Distinct(new EntityDescriptorEqualityComparer()).ToArray();
        }

        internal static IEnumerable<IPropertyDescriptor> GetProperties(IEntityDescriptor entityDescriptor)
        {
            return entityDescriptor.Properties;
        }

        /// <summary>
        /// Lazy: each enumeration queries the provider again for groups, components and biz lists.
        /// </summary>
        internal static IEnumerable<string> GetAllBizList()
        {
            return GetAllComponentList().SelectMany(GetBizListFromComponent);
        }

        /// <summary>
        /// The null check throws at call time rather than on enumeration, because this is not an
        /// iterator. Skipped biz names are filtered out of the provider's list.
        /// </summary>
        internal static IEnumerable<string> GetBizListFromComponent(string componentName)
        {
            if (componentName == null)
                throw new ArgumentNullException("componentName");

            return DescriptorProvider.GetBizList(componentName).Where(IsBizValid);
        }

        /// <summary>
        /// No validity filter is applied here. A component whose biz names are all skipped is still
        /// returned; GetAllValidComponentList is the filtered form.
        /// </summary>
        internal static IEnumerable<string> GetComponentFromGroup(string groupName)
        {
            if (groupName == null)
                throw new ArgumentNullException("groupName");

            return DescriptorProvider.GetComponentList(groupName);
        }

        internal static IEnumerable<string> GetAllIndicators()
        {
            return DescriptorProvider.GetRangeValueCollectionList();
        }

        internal static RangeValueCollection GetIndicatorsByType(string typeName)
        {
            return DescriptorProvider.GetRangeValueCollection(typeName);
        }

        /// <summary>
        /// Returns whatever the provider returns, without a null check. GetEntityRootFromBizName is
        /// the variant that turns a missing biz into a MetadataException.
        /// </summary>
        internal static IBizDescriptor GetBizFromName(string bizName)
        {
            return DescriptorProvider.FindDescriptorsFromBizName(bizName);
        }

        internal static IEntityDescriptor GetEntityRootFromBizName(string bizName)
        {
            if (bizName == null)
                throw new ArgumentNullException("bizName");

            // A null descriptor means the provider knows no biz by that name, and that is reported
            // as a metadata error instead of a NullReferenceException on EntityRoot.
            IBizDescriptor bizDescriptor = GetBizDescriptorInternal(bizName);
            if (bizDescriptor == null)
                throw new MetadataException(string.Format("No biz found with name {0}", bizName));

            return bizDescriptor.EntityRoot;
        }

        internal static IEnumerable<string> GetAllValidComponentList()
        {
            // A component counts as valid only when at least one of its biz names is not skipped.
            // Any stops at the first such name.
            return GetAllComponentList().Where(component => GetBizListFromComponent(component).Any());
        }

        internal static IEnumerable<string> GetAllComponentList()
        {
            return DescriptorProvider.GetGroupList().SelectMany(groupName => DescriptorProvider.GetComponentList(groupName));
        }

        internal static string GetGroupFromComponent(string component)
        {
            return DescriptorProvider.GetGroupFromComponentName(component);
        }

        internal static IEntityDescriptor GetEntityFromEntityName(string entityName)
        {
            // Resolves through GetEntityRootFromEntityName, which may answer from the cache, and
            // then searches the returned descriptor's tree for the same name.
            IEntityDescriptor eRoot = GetEntityRootFromEntityName(entityName);
            return eRoot.FindChildEntityDescriptor(entityName);
        }
        /// <summary>
        /// If we know we have the root entity name.
        /// </summary>
        /// <param name="entityName">The entity name.</param>
        /// <returns></returns>
        internal static IEntityDescriptor GetEntityRootFromEntityRootName(string entityName)
        {
            IEntityDescriptor descriptor;
            // A hit can come from either lookup method, because both fill the same cache with
            // whole subtrees.
            if (EntityDescriptorCache.TryGetValue(entityName, out descriptor))
            {
                return descriptor;
            }

            // On a miss, the whole tree under the root is registered. The ContainsKey guard is
            // needed because Dictionary.Add throws on a duplicate name, and it keeps the first
            // descriptor stored for a name.
            descriptor = DescriptorProvider.FindDescriptorsFromRootEntityName(entityName);
            foreach (var entityDescriptor in descriptor.GetAllEntities())
            {
                if(!EntityDescriptorCache.ContainsKey(entityDescriptor.EntityName))
                    EntityDescriptorCache.Add(entityDescriptor.EntityName, entityDescriptor);
            }

            return descriptor;
        }

        internal static IEntityDescriptor GetEntityRootFromEntityName(string entityName)
        {
            IEntityDescriptor descriptor;
            if (EntityDescriptorCache.TryGetValue(entityName, out descriptor))
            {
                return descriptor;
            }

            // Unlike the root-name lookup, this resolves the owning biz first and searches that
            // biz's root for the entity. The entity and its descendants are then cached.
            var bizName = DescriptorProvider.GetBizFromEntityName(entityName);
            var bizdesc = GetBizFromName(bizName);
            descriptor = bizdesc.EntityRoot.FindChildEntityDescriptor(entityName);
            foreach (var entityDescriptor in descriptor.GetAllEntities())
            {
                if(!EntityDescriptorCache.ContainsKey(entityDescriptor.EntityName))
                    EntityDescriptorCache.Add(entityDescriptor.EntityName, entityDescriptor);
            }
            return descriptor;
        }

        internal static string GetGroupFromBiz(string bizName)
        {
            return DescriptorProvider.GetGroupFromBizName(bizName);
        }

        internal static IEnumerable<string> GetBizListFromGroup(string groupName)
        {
            // GetComponentFromGroup throws for a null group immediately, before any enumeration.
            IEnumerable<string> componentNames = GetComponentFromGroup(groupName);
            return componentNames.SelectMany(GetBizListFromComponent);
        }

        internal static string GetComponentNameFromBiz(string bizName)
        {
            return DescriptorProvider.GetComponentFromBizName(bizName);
        }

        internal static bool IsBizValid(string bizName)
        {
            return !InvalidBiz.Contains(bizName);
        }

        #endregion

        /// <summary>
        /// Derives the dependent end of an external relation. For a self-relation, and for a
        /// relation whose association property count equals the principal's DB key count, the
        /// result is One only when every association property is a DB key of the principal, and
        /// Many otherwise. Any other relation is Many. Example: the principal has keys Id1 and Id2.
        /// Associating on Id1 alone gives 1 != 2, so Many; associating on Id1 and Id2 gives One.
        /// With no association properties the loop never runs, so the result is Many.
        /// </summary>
        internal static MultiplicityTypeEnum GetDependentMultiplicityForExternal(IRelationDescriptor relation)
        {
            MultiplicityTypeEnum multiplicity;
            var principalEntityDescriptor = relation.PrincipalEntityDescriptor;
            // True when principal and dependent are different entities, compared by name.
            var q1Restriction = relation.PrincipalEntityDescriptor.EntityName != relation.DependentEntityDescriptor.EntityName;
            if (!q1Restriction)
            {
                bool onlyKeyCriteria = false;
                foreach (var principalAssociationProperty in relation.PrincipalAssociationProperties)
                {
                    // The loop stops at the first property that is not a DB key, so
                    // onlyKeyCriteria ends true only if all association properties are keys.
                    onlyKeyCriteria = principalEntityDescriptor.Properties.Any(p => p.PropertyDBMapDescriptor != null && p.PropertyDBMapDescriptor.IsDbKey && p.PropertyName == principalAssociationProperty.PropertyName);
                    if (!onlyKeyCriteria)
                        break;
                }

                multiplicity = onlyKeyCriteria ? MultiplicityTypeEnum.One : MultiplicityTypeEnum.Many;
            }
            else if (relation.PrincipalAssociationProperties.Count == principalEntityDescriptor.Properties.Count(p => p.PropertyDBMapDescriptor != null && p.PropertyDBMapDescriptor.IsDbKey))
            {
                bool onlyKeyCriteria = false;
                foreach (var principalAssociationProperty in relation.PrincipalAssociationProperties)
                {
                    // Checked only in debug builds: each association property must exist on the
                    // principal entity.
                    System.Diagnostics.Debug.Assert(principalEntityDescriptor.Properties.Any(p => p.PropertyName == principalAssociationProperty.PropertyName));
                    onlyKeyCriteria = principalEntityDescriptor.Properties.Any(p => p.PropertyDBMapDescriptor != null && p.PropertyDBMapDescriptor.IsDbKey && p.PropertyName == principalAssociationProperty.PropertyName);   
                    if (!onlyKeyCriteria)
                        break;
                }

                multiplicity = onlyKeyCriteria ? MultiplicityTypeEnum.One : MultiplicityTypeEnum.Many;
            }
            else
                multiplicity = MultiplicityTypeEnum.Many;

            return multiplicity;
        }

        /// <summary>
        /// For an external relation, the principal end becomes ZeroOrOne as soon as any principal
        /// association property maps to a nullable, non-key DB column of the principal entity, and
        /// One otherwise. That includes the case with no association properties. The self-relation
        /// branch applies the same test.
        /// </summary>
        internal static MultiplicityTypeEnum GetPrincipalMultiplicityForExternal(IRelationDescriptor relation)
        {
            MultiplicityTypeEnum multiplicity = relation.GetPrincipalMultiplicity();
            var principalEntityDescriptor = relation.PrincipalEntityDescriptor;
            var q1Restriction = relation.PrincipalEntityDescriptor.EntityName != relation.DependentEntityDescriptor.EntityName;
            if (q1Restriction)
            {
                bool onlyKeyCriteria = false;
                foreach (var principalAssociationProperty in relation.PrincipalAssociationProperties)
                {
                    // The loop stops at the first nullable non-key property, because one such
                    // property is enough for ZeroOrOne.
                    onlyKeyCriteria = principalEntityDescriptor.Properties.Any(p => p.PropertyDBMapDescriptor != null && p.PropertyDBMapDescriptor.AllowDBNull && !p.PropertyDBMapDescriptor.IsDbKey && p.PropertyName == principalAssociationProperty.PropertyName);
                    if (onlyKeyCriteria)
                        break;
                }

                multiplicity = onlyKeyCriteria ? MultiplicityTypeEnum.ZeroOrOne : MultiplicityTypeEnum.One;
            }
            else if (relation.PrincipalEntityDescriptor.EntityName == relation.DependentEntityDescriptor.EntityName)
            {
                bool onlyKeyCriteria = false;
                foreach (var princAssocProp in relation.PrincipalAssociationProperties)
                {
                    onlyKeyCriteria = principalEntityDescriptor.Properties.Any(p => p.PropertyDBMapDescriptor != null && p.PropertyDBMapDescriptor.AllowDBNull && !p.PropertyDBMapDescriptor.IsDbKey && p.PropertyName == princAssocProp.PropertyName);
                    if (onlyKeyCriteria)
                        break;
                }
                multiplicity = onlyKeyCriteria ? MultiplicityTypeEnum.ZeroOrOne : MultiplicityTypeEnum.One;
            }

            return multiplicity;
        }

        /// <summary>
        /// Only a declared ZeroOrOne or One is reworked; Many is returned unchanged. Either of
        /// these becomes ZeroOrOne when any dependent association property is DB-mapped, nullable,
        /// not a DB key and not a model key, and becomes One otherwise. Example: a relation
        /// declared ZeroOrOne whose foreign key column ParentId is NOT NULL becomes One.
        /// </summary>
        internal static MultiplicityTypeEnum GetPrincipalMultiplicityForInternal(IRelationDescriptor relation)
        {
            var multiplicity = relation.GetPrincipalMultiplicity();
            if (multiplicity == MultiplicityTypeEnum.ZeroOrOne)
            {
                bool toZeroOrOne = false;
                foreach (var propertyDescriptor in relation.DependentAssociationProperties)
                {
                    toZeroOrOne = propertyDescriptor.PropertyDBMapDescriptor != null &&
                                  !propertyDescriptor.PropertyDBMapDescriptor.IsDbKey &&
                                  propertyDescriptor.PropertyDBMapDescriptor.AllowDBNull &&
                                  !propertyDescriptor.IsKey;
                    if (toZeroOrOne)
                        break;
                }
                multiplicity = toZeroOrOne ? MultiplicityTypeEnum.ZeroOrOne : MultiplicityTypeEnum.One;
            }
            else if (multiplicity == MultiplicityTypeEnum.One)
            {
                bool toZeroOrOne = false;
                foreach (var propertyDescriptor in relation.DependentAssociationProperties)
                {
                    toZeroOrOne = propertyDescriptor.PropertyDBMapDescriptor != null &&
                                  !propertyDescriptor.PropertyDBMapDescriptor.IsDbKey &&
                                  propertyDescriptor.PropertyDBMapDescriptor.AllowDBNull &&
                                  !propertyDescriptor.IsKey;
                    if (toZeroOrOne)
                        break;
                }
                multiplicity = toZeroOrOne ? MultiplicityTypeEnum.ZeroOrOne : MultiplicityTypeEnum.One;
            }
            return multiplicity;
        }

        internal static MultiplicityTypeEnum GetDependentMultiplicityForInternal(IRelationDescriptor relation)
        {
            // Internal relations take the dependent multiplicity exactly as the relation declares
            // it.
            return relation.GetDependantMultiplicity();
            
        }

        internal static IEnumerable<IRelationDescriptor> GetInternalRelationsForEntity(IEntityDescriptor entityDescriptor)
        {
            // Free extensions are excluded. As an iterator, the filter runs only when the result
            // is enumerated.
            foreach (var internalRelation in entityDescriptor.InternalRelations.Where(ir => !ir.IsFreeExtension))
                yield return internalRelation;
        }

        internal static IEnumerable<IRelationDescriptor> GetExternalRelationsForEntity(IEntityDescriptor entityDescriptor)
        {
            foreach (var externalRelation in entityDescriptor.ExternalRelations.Where(ir => !ir.IsFreeExtension))
                yield return externalRelation;
        }

        /// <summary>
        /// Only typed, non-free-extension external relations are kept. GetComponentReferenceFromBiz
        /// builds component dependencies from these.
        /// </summary>
        internal static IEnumerable<IRelationDescriptor> GetTypedExternalRelationsForEntity(IEntityDescriptor entityDescriptor)
        {
            foreach (var externalRelation in entityDescriptor.ExternalRelations.Where(er => er.IsTyped && (!er.IsFreeExtension)))
                yield return externalRelation;
        }

        /// <summary>
        /// Collects the internal relations in which this entity is the dependent and has a
        /// navigation property. The search covers every entity of the entity's own biz tree, then
        /// the trees of the other valid biz names the entity lists. The same relation can be
        /// yielded more than once, which is why IsMultiRelationFk applies RelCmp.
        /// </summary>
        internal static IEnumerable<IRelationDescriptor> GetChildInternalRelationsForEntity(IEntityDescriptor entityDescriptor)
        {
            var rootEntity = entityDescriptor.BizDescriptor.EntityRoot;
            foreach (
                var internalRelation in
                    rootEntity.GetAllEntities()
                        .SelectMany(
                            e =>
                                e.InternalRelations.Where(
                                    ir =>
                                        ir.DependentEntityDescriptor.EntityName == entityDescriptor.EntityName
                                        && (!ir.IsFreeExtension) && (!string.IsNullOrEmpty(ir.DependentNavigationPropertyName)))))
                yield return internalRelation;
            if (entityDescriptor.BizNames != null)
            {
                // The entity's own biz was already searched above, so it and empty names are
                // skipped here, together with skipped biz names.
                var relevantBizes =
                    entityDescriptor.BizNames.Where(bizName => bizName != entityDescriptor.BizDescriptor.BizName && !string.IsNullOrEmpty(bizName))
                        .Where(IsBizValid);

                foreach (var relevantBiz in relevantBizes)
                {
                    foreach (
                        var internalRelation in
                            GetEntityRootFromBizName(relevantBiz)
                                .GetAllEntities()
                                .SelectMany(
                                    e =>
                                        e.InternalRelations.Where(
                                            ir =>
                                                ir.DependentEntityDescriptor.EntityName == entityDescriptor.EntityName
                                                && (!ir.IsFreeExtension) && (!string.IsNullOrEmpty(ir.DependentNavigationPropertyName)))))
                        yield return internalRelation;
                }
            }
        }
        
        internal static string GetAssemblyNameFromComponent(string component, ProjectType bizType)
        {
            // The component's first non-skipped biz decides the assembly name. First throws
            // InvalidOperationException when the component has no valid biz.
            string bizName = GetBizListFromComponent(component).First();
            System.Diagnostics.Debug.Assert(!String.IsNullOrEmpty(bizName));

            return GetBizFromName(bizName).GetAssemblyName(bizType);
        }

        internal static AssemblyNameMapping GetAssemblyMappingFromBizName(string bizName)
        {
            AssemblyNameMapping mapping;
            // An entry stored by BuildComponentDependencyTree holds the Services-prefixed name as
            // its second value, while an entry built below holds the WebApi assembly name. The
            // returned pair therefore depends on which path filled the entry.
            if (AssemblyMappings.TryGetValue(bizName, out mapping))
                return mapping;

            var bizDescriptor = DescriptorProvider.FindDescriptorsFromBizName(bizName);
            // When the provider knows no such biz, nothing is cached and null is returned, so the
            // provider is queried again on the next call.
            if (bizDescriptor != null)
            {
                mapping = new AssemblyNameMapping(bizDescriptor.GetAssemblyName(ProjectType.Server), bizDescriptor.GetAssemblyName(ProjectType.WebApi));
                AssemblyMappings.Add(bizName, mapping);
            }

            return mapping;
        }

        /// <summary>
        /// Reports whether any of the given properties takes part in more than one relation of the
        /// entity. The count adds up external relations that use the property on the principal side
        /// and distinct child internal relations that use it on the dependent side. Example:
        /// CustomerId used by one external and one internal relation gives 1 + 1 = 2 &gt; 1, so
        /// true. The internal relations are searched again for each property.
        /// </summary>
        internal static bool IsMultiRelationFk(IEntityDescriptor entity, IEnumerable<IPropertyDescriptor> principalAssociationProperties)
        {
            foreach(var associationProperty in principalAssociationProperties)
            {
                var propRelationsExternal = entity.ExternalRelations
                    .Count(erel => erel.PrincipalAssociationProperties.Any(aprop => aprop.PropertyName == associationProperty.PropertyName));
                var propRelationsInternal = GetChildInternalRelationsForEntity(entity).Distinct(RelCmp)
                    .Count(aprop => aprop.DependentAssociationProperties.Any(prop => prop.PropertyName == associationProperty.PropertyName));

                if (propRelationsExternal + propRelationsInternal > 1)
                {
                    return true;
                }
            }

            return false;
        }

        /// <summary>
        /// Matching is by property name only. A key property is never reported as a foreign key,
        /// even when a relation uses it.
        /// </summary>
        internal static bool IsPropertyFk(IPropertyDescriptor propertyDescriptor, IEnumerable<IPropertyDescriptor> internalPropertyCollection, IEnumerable<IPropertyDescriptor> externalPropertiesCollection)
        {
            if (propertyDescriptor.IsKey)
                return false;
            
            if (internalPropertyCollection.Any(dap => dap.PropertyName == propertyDescriptor.PropertyName))
                return true;
            if (externalPropertiesCollection.Any(dap => dap.PropertyName == propertyDescriptor.PropertyName))
                return true;

            return false;
        }

        /// <summary>
        /// Two relations are equal when their principal entity name, dependent entity name and
        /// relation name all match, compared case-sensitively. The hash XORs the same three
        /// strings, so it agrees with Equals.
        /// </summary>
        internal class RelationComparer : IEqualityComparer<IRelationDescriptor>
        {
            public bool Equals(IRelationDescriptor x, IRelationDescriptor y)
            {
                return x.PrincipalEntityDescriptor.EntityName.Equals(y.PrincipalEntityDescriptor.EntityName) && x.DependentEntityDescriptor.EntityName.Equals(y.DependentEntityDescriptor.EntityName) && x.RelationName.Equals(y.RelationName);
            }

            public int GetHashCode(IRelationDescriptor obj)
            {
                return obj.PrincipalEntityDescriptor.EntityName.GetHashCode() ^
                       obj.DependentEntityDescriptor.EntityName.GetHashCode() ^
                       obj.RelationName.GetHashCode();
            }
        }

        /// <summary>
        /// Entities are identified by name alone, so two descriptor instances for the same entity
        /// name collapse into one.
        /// </summary>
        internal class EntityDescriptorEqualityComparer : IEqualityComparer<IEntityDescriptor>
        {
            public bool Equals(IEntityDescriptor x, IEntityDescriptor y)
            {
                return x.EntityName.Equals(y.EntityName);
            }

            public int GetHashCode(IEntityDescriptor obj)
            {
                return obj.EntityName.GetHashCode();
            }
        }

        /// <summary>
        /// Recurses to the topmost base first, so the order runs from the most general type down to
        /// the given one. Example: for C deriving from B deriving from A it yields A, B, C.
        /// </summary>
        internal static IEnumerable<IEntityDescriptor> GetBaseEntityDescriptorsAndCurrent(IEntityDescriptor entityDescriptor)
        {
            if (entityDescriptor.HasBaseClass())
            {
                var eds = entityDescriptor.TypeInfoDescriptor.BaseEntityDescriptor;
                foreach (var ed in GetBaseEntityDescriptorsAndCurrent(eds))
                {
                    yield return ed;
                }
            }
            yield return entityDescriptor;
        }

        /// <summary>
        /// The same chain without the entity itself: for C deriving from B deriving from A it
        /// yields A, B.
        /// </summary>
        internal static IEnumerable<IEntityDescriptor> GetBaseEntityDescriptors(IEntityDescriptor entityDescriptor)
        {
            if (!entityDescriptor.HasBaseClass())
            {
                yield break;
            }

            var eds = entityDescriptor.TypeInfoDescriptor.BaseEntityDescriptor;
            foreach (var ed in GetBaseEntityDescriptorsAndCurrent(eds))
                yield return ed;
        }

        /// <summary>
        /// Yields the properties that have a DB mapping, then appends the TPH property only when
        /// the entity actually has derived entities.
        /// </summary>
        internal static IEnumerable<IPropertyDescriptor> GetDbMappedEntityPropertiesAndTPH(IEntityDescriptor entityDescriptor)
        {
            IPropertyDescriptorCollection properties = entityDescriptor.Properties;
            var dbmappedproperties = properties.Where(p => p.PropertyDBMapDescriptor != null);
            foreach (var property in dbmappedproperties)
                yield return property;
            if (entityDescriptor.TPHPropertyDescriptor != null && entityDescriptor.DerivedEntities != null &&  entityDescriptor.DerivedEntities.Any())
                yield return entityDescriptor.TPHPropertyDescriptor;

        }

        internal static ProjectDependencyGraph<ComponentNode> GetComponentDependencyTree()
        {
            return _graph;
        }

        /// <summary>
        /// With no component name, builds the full graph of valid components and their reference
        /// edges and stores it for GetComponentDependencyTree. With a name, returns a graph holding
        /// just that component's vertex, with no edges, and leaves the stored graph alone.
        /// </summary>
        internal static ProjectDependencyGraph<ComponentNode> BuildComponentDependencyTree(string componentName = null)
        {
            var graph = new ProjectDependencyGraph<ComponentNode>();
            // Clearing both caches starts the build from fresh lookups. The graph code adds
            // mappings with Dictionary.Add, which would throw for a biz name left over from an
            // earlier build or lookup.
            EntityDescriptorCache.Clear();
            AssemblyMappings.Clear();
            if (String.IsNullOrEmpty(componentName))
            {
                foreach (var component in GetAllValidComponentList())
                {
                    ComponentNode compToBuildOn;
                    // The component may already be a vertex, created when an earlier component
                    // referenced it. In that case only its outgoing edges are added below.
                    if (!graph.TryGetVertex(v => v.ComponentName == component, out compToBuildOn))
                    {
                        var branchBizList = GetBizListFromComponent(component).ToArray();
                        IList<BizHolder> holders = new List<BizHolder>(branchBizList.Length);
                        foreach (var bizName in branchBizList)
                        {
                            var biz = GetBizFromName(bizName);
                            holders.Add(new BizHolder(biz));
                        }

                        // The first biz of the component is its main biz and supplies the assembly
                        // name. The component came from GetAllValidComponentList, so at least one
                        // biz was present when it was filtered.
                        IBizDescriptor mainBizDescriptor = holders.First().Biz;
                        string assemblyName = mainBizDescriptor.GetAssemblyName(ProjectType.Server);
                        // Replace rewrites every occurrence of the component name. Example:
                        // assembly "X.Billing.Core" with component "Billing" gives
                        // "X.Services.Billing.Core". If the name does not occur, the services name
                        // equals the assembly name.
                        string servicesAssemblyName = assemblyName.Replace(component,
                            string.Format("Services.{0}", component));
                        string groupFromComponent = GetGroupFromComponent(component);

                        compToBuildOn = new ComponentNode(assemblyName, servicesAssemblyName, component, groupFromComponent, holders);
                        graph.AddVertex(compToBuildOn);
                        var assemblyNameMapping = new AssemblyNameMapping(assemblyName, servicesAssemblyName);
                        AssemblyMappings.Add(mainBizDescriptor.BizName, assemblyNameMapping);
                    }

                    foreach (var bizHolder in compToBuildOn.Objects)
                    {
                        // Distinct removes repeats within one biz only. Different bizzes of a
                        // component can still name the same reference, which the edge check below
                        // absorbs.
                        foreach (var reference in GetComponentReferenceFromBiz(bizHolder.Biz).Distinct())
                        {
                            ComponentNode holder;
                            // A referenced component gets its vertex here, before the outer loop
                            // reaches it. Its validity is not checked, so First throws if it has
                            // no valid biz.
                            if (!graph.TryGetVertex(v => v.ComponentName == reference, out holder))
                            {
                                var referencedBizList = GetBizListFromComponent(reference).ToArray();
                                List<BizHolder> referenceHolders = new List<BizHolder>(referencedBizList.Length);
                                foreach (var bizName in referencedBizList)
                                {
                                    var biz = GetBizFromName(bizName);
                                    referenceHolders.Add(new BizHolder(biz));
                                }

                                var mainReferenceBizDescriptor = referenceHolders.First().Biz;
                                string assemblyName = mainReferenceBizDescriptor.GetAssemblyName(ProjectType.Server);
                                // This branch replaces the main descriptor's ComponentName,
                                // whereas the branch above replaces the loop's component name.
                                string servicesAssemblyName = assemblyName.Replace(mainReferenceBizDescriptor.ComponentName,
                                    string.Format("Services.{0}", mainReferenceBizDescriptor.ComponentName));
                                string groupFromComponent = GetGroupFromComponent(reference);

                                holder = new ComponentNode(assemblyName, servicesAssemblyName, reference, groupFromComponent, referenceHolders);
                                graph.AddVertex(holder);
                                var assemblyNameMapping = new AssemblyNameMapping(assemblyName, servicesAssemblyName);
                                AssemblyMappings.Add(mainReferenceBizDescriptor.BizName, assemblyNameMapping);
                            }

                            Edge<ComponentNode> edge;
                            // Prevents parallel edges when several bizzes or relations lead to the
                            // same component.
                            if (!graph.TryGetEdge(compToBuildOn, holder, out edge))
                                graph.AddEdge(new Edge<ComponentNode>(compToBuildOn, holder));
                        }
                    }
                    // The same graph object is stored on each pass, so the field ends up holding
                    // the complete graph.
                    _graph = graph;
                }
            }
            else
            {
                // An unknown or invalid component name matches nothing, and an empty graph is
                // returned.
                foreach (var component in GetAllValidComponentList().Where(c => c == componentName))
                {
                    ComponentNode compToBuildOn;
                    if (graph.TryGetVertex(v => v.ComponentName == component, out compToBuildOn))
                    {
                        continue;
                    }
                    var branchBizList = GetBizListFromComponent(component).ToArray();
                    List<BizHolder> holders = new List<BizHolder>(branchBizList.Length);
                    foreach (var bizName in branchBizList)
                    {
                        var biz = GetBizFromName(bizName);
                        holders.Add(new BizHolder(biz));
                    }

                    var mainBizDescriptor = holders.First().Biz;
                    string assemblyName = mainBizDescriptor.GetAssemblyName(ProjectType.Server);
                    string servicesAssemblyName = assemblyName.Replace(mainBizDescriptor.ComponentName,
                        string.Format("Services.{0}", mainBizDescriptor.ComponentName));
                    string groupFromComponent = GetGroupFromComponent(component);

                    compToBuildOn = new ComponentNode(assemblyName, servicesAssemblyName, component, groupFromComponent, holders);
                    graph.AddVertex(compToBuildOn);
                    var assemblyNameMapping = new AssemblyNameMapping(assemblyName, servicesAssemblyName);
                    AssemblyMappings.Add(mainBizDescriptor.BizName, assemblyNameMapping);
                }
            }
            return graph;
        }

        /// <summary>
        /// Yields the names of other components that this biz depends on through typed external
        /// relations between different entities. For each relation, the dependent entity's first
        /// valid biz name that differs case-insensitively from this biz is resolved to its
        /// component. Relations with no such biz are skipped, as are those whose biz lies in this
        /// same component. The same component can be yielded more than once.
        /// </summary>
        private static IEnumerable<string> GetComponentReferenceFromBiz(IBizDescriptor bizDescriptor)
        {
            foreach (
                var entityDescriptor in
                    bizDescriptor.EntityRoot.GetAllEntities()
                        .Distinct(new EntityDescriptorEqualityComparer()))
            {
                foreach (
                    var externalRelation in
                        GetTypedExternalRelationsForEntity(entityDescriptor)
                            .Where(
                                er =>
                                    er.DependentEntityDescriptor.EntityName != er.PrincipalEntityDescriptor.EntityName))
                {
                    string externalBiz =
                        externalRelation.DependentEntityDescriptor.BizNames.FirstOrDefault(
                            bn =>
                                String.Compare(
                                    bn, bizDescriptor.BizName,
                                    StringComparison.OrdinalIgnoreCase) != 0 && IsBizValid(bn));
                    if (String.IsNullOrEmpty(externalBiz))
                    {
                        continue;
                    }
                    string componentReference = GetComponentNameFromBiz(externalBiz);
                    if (componentReference == bizDescriptor.ComponentName)
                    {
                        continue;
                    }
                    yield return componentReference;
                }
            }
        }

        /// <summary>
        /// The next DescriptorProvider access creates a new DescriptorsDal, and cached entities are
        /// dropped because they came from the old instance. Assembly mappings, the stored graph and
        /// the skipped-biz list are kept.
        /// </summary>
        internal static void ResetDal()
        {
            _lazyDescriptorProvider = new Lazy<IDescriptorsDal>(() => new DescriptorsDal());
            EntityDescriptorCache.Clear();
        }

        private static IBizDescriptor GetBizDescriptorInternal(string bizName)
        {
            return DescriptorProvider.FindDescriptorsFromBizName(bizName);
        }

        /// <summary>
        /// Reads through the DescriptorProvider.Instance singleton of the metadata library, not the
        /// lazy DAL, so ResetDal has no effect on it. Generation is allowed only on an exact match
        /// of the customization level.
        /// </summary>
        internal static bool CanGenerateComponent(string componentName, byte customizationLevel)
        {
            var componentDescriptor = SolraDex.AlyCE.MetaData.Descriptors.DescriptorProvider.Instance.ReadComponentDescriptor(componentName);
            return componentDescriptor.CustomizationLevel == customizationLevel;
        }
    }
}
