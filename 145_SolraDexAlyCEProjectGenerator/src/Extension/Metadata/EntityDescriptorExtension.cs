/*
 * Extension methods that derive, from an IEntityDescriptor, the names and declaration fragments
 * used to generate entity, entity-set, key and derived-biz code. The file also provides a walk
 * that collects an entity with its base descriptors and the entities reachable through its
 * internal relations. Names come from the TypeInfoDescriptor, TypeSetInfoDescriptor and
 * TypeKeyInfoDescriptor; if the class or set descriptor is missing, MetaDataService is asked for
 * the entity root with the same EntityName. Key names are qualified by a class name, so nested
 * keys read as Entity.Key. The walk shares one dictionary keyed by EntityName across recursive
 * calls, so each entity is kept once.
 */
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Linq;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.ProjectGenerator.IO;
using SolraDex.AlyCE.ProjectGenerator.Model;
using SolraDex.AlyCE.ProjectGenerator.Services;
using SolraDex.AlyCE.Shared;

namespace SolraDex.AlyCE.ProjectGenerator.Extension.Metadata
{
    [EditorBrowsable(EditorBrowsableState.Never)]
    static class EntityDescriptorExtension
    {
        public static string GetNamespace(this IEntityDescriptor entityDescriptor)
        {
            Debug.Assert(entityDescriptor != null);
            var typeInfoDescriptor = entityDescriptor.TypeInfoDescriptor;
            return typeInfoDescriptor.GetNamespace();
        }

        /// <summary>
        /// Inserts .UI before the last namespace segment, so A.B.C becomes A.B.UI.C. A namespace
        /// without a dot makes LastIndexOf return -1, and Insert then throws.
        /// </summary>
        public static string GetUINamespace(this IEntityDescriptor entityDescriptor)
        {
            Debug.Assert(entityDescriptor != null);
            var typeInfoDescriptor = entityDescriptor.TypeInfoDescriptor;
            var ns = typeInfoDescriptor.GetNamespace();
            ns = ns.Insert(ns.LastIndexOf('.'), ".UI");

            return ns;
        }

        /// <summary>
        /// When this descriptor has no TypeInfoDescriptor, the class name comes from the entity
        /// root registered under the same EntityName.
        /// </summary>
        public static string GetClassName(this IEntityDescriptor entityDescriptor)
        {
            Debug.Assert(entityDescriptor != null);
            if (entityDescriptor.TypeInfoDescriptor != null)
                return entityDescriptor.TypeInfoDescriptor.GetClassName();
            else
                return MetaDataService.GetEntityRootFromEntityRootName(entityDescriptor.EntityName).TypeInfoDescriptor.GetClassName();
        }

        /// <summary>
        /// Builds the entity's inheritance list: base class, then IEntityWithTypedKey of the
        /// qualified key, then optional capability interfaces. Example: a Transaction entity Order
        /// with key Order.OrderKey and only IsStatoAttualeSupported set gives
        /// BaseOriginalValueTrackingEntity, IEntityWithTypedKey&lt;Order.OrderKey&gt;,
        /// IWithStatoAttuale.
        /// </summary>
        public static string GetBaseClassAsString(this IEntityDescriptor entityDescriptor)
        {
            Debug.Assert(entityDescriptor != null);
            Debug.Assert(entityDescriptor.TypeInfoDescriptor != null);

            string baseClassName;
            if (entityDescriptor.HasBaseClass())
            {
                baseClassName = entityDescriptor.TypeInfoDescriptor.BaseClassName;
            }
            else
            {
                baseClassName = GetEntityBaseClassName(entityDescriptor.EmbeddedEntityType);
            }

            var other = string.Empty;
            if (entityDescriptor.IsStatoAttualeSupported)
                other = ", IWithStatoAttuale";
            if (entityDescriptor.IsAttributiEstesiSupported)
                other += ", IWithExtensionRoot";
            if (entityDescriptor.IsDMSSupported)
                other += ", IWithPubblicazioneAttuale";

            // An empty base class name makes the separator a colon, so the text starts with ":
            // IEntityWithTypedKey<...>"; otherwise a comma follows the base class.
            return baseClassName + string.Format("{0} IEntityWithTypedKey<{1}>{2}",
                                                 string.IsNullOrEmpty(baseClassName) ? ":" : ",",
                                                 entityDescriptor.GetEntityKeyName(true),
                                                 other);
        }

        /// <summary>
        /// Cached reflected name shared by the three entity types that use the plain entity base.
        /// </summary>
        private static readonly string baseEntityTypeName = typeof(BaseEntity).Name;
        /// <summary>
        /// Maps each supported EmbeddedEntityType to a base type name. Any other value throws
        /// ArgumentOutOfRangeException.
        /// </summary>
        static string GetEntityBaseClassName(EmbeddedEntityTypeEnum embeddedEntityTypeEnum)
        {
            switch (embeddedEntityTypeEnum)
            {
                case EmbeddedEntityTypeEnum.Transaction:
                    return typeof(BaseOriginalValueTrackingEntity).Name;
                case EmbeddedEntityTypeEnum.StaticData:
                case EmbeddedEntityTypeEnum.Tracking:
                case EmbeddedEntityTypeEnum.Soft:
                    return baseEntityTypeName;
                case EmbeddedEntityTypeEnum.Linked:
                    return typeof(BaseLinkedEntity).Name;
                default:
                    throw new ArgumentOutOfRangeException();
            }
        }

        /// <summary>
        /// Builds the base list of a biz generated for a derived entity, with keyBaseClassName
        /// nested under the entity class. Server gives BaseBiz&lt;Order, Order.OrderKey,
        /// OrderSet&gt;, IAutoGeneratedBiz, and WebApi gives the BaseUIBiz form without the
        /// interface. Any other project type returns only the EntityName.
        /// </summary>
        public static string GetDerivedEntityBaseClassName(this IEntityDescriptor entityDescriptor, ProjectType bizType, string keyBaseClassName)
        {
            var entityBaseClassName = typeof(Biz.BaseBiz<,,>).Name;
            if (entityBaseClassName.Contains("`"))
                entityBaseClassName = entityBaseClassName.Substring(0, entityBaseClassName.IndexOf('`'));
            if (bizType == ProjectType.Server)
            {
                return string.Format("{0}<{1}, {1}.{2}, {3}>, {4}",
                                                  entityBaseClassName,
                                                  entityDescriptor.GetClassName(),
                                                  keyBaseClassName,
                                                  entityDescriptor.GetClassSetName(),
                                                  typeof(Biz.IAutoGeneratedBiz).Name);
            }

            if (bizType == ProjectType.WebApi)
            {
                return string.Format("{0}<{1}, {1}.{2}, {3}>",
                                                  "BaseUIBiz",
                                                  entityDescriptor.GetClassName(),
                                                  keyBaseClassName,
                                                  entityDescriptor.GetClassSetName());
            }

            return entityDescriptor.EntityName;
        }

        /// <summary>
        /// Uses the same EntityName fallback as GetClassName, but reads the set type descriptor.
        /// </summary>
        public static string GetClassSetName(this IEntityDescriptor entityDescriptor)
        {
            Debug.Assert(entityDescriptor != null);
            if (entityDescriptor.TypeSetInfoDescriptor != null)
                return entityDescriptor.TypeSetInfoDescriptor.GetClassName();
            else
                return MetaDataService.GetEntityRootFromEntityRootName(entityDescriptor.EntityName).TypeSetInfoDescriptor.GetClassName();
        }

        /// <summary>
        /// Strips the generic arity from EntityCollection's reflected name and reapplies it with
        /// the entity class, for example EntityCollection&lt;Order&gt;.
        /// </summary>
        public static string GetClassSetBaseClassAsString(this IEntityDescriptor entityDescriptor)
        {
            Debug.Assert(entityDescriptor != null);
            var baseCollectionClassName = typeof (DomainModel.EntityCollection<>).Name;
            if (baseCollectionClassName.Contains("`"))
                baseCollectionClassName = baseCollectionClassName.Substring(0, baseCollectionClassName.IndexOf('`'));
            return string.Format("{0}<{1}>", baseCollectionClassName, entityDescriptor.GetClassName());
        }

        /// <summary>
        /// A nested key keeps only the part after the last '+'. With fullName true, the name is
        /// prefixed by the key parent class when the type has a base class, otherwise by the entity
        /// class name. Example: reported Order+OrderKey with no base class gives OrderKey, or
        /// Order.OrderKey when fullName is true.
        /// </summary>
        public static string GetEntityKeyName(this IEntityDescriptor entityDescriptor, bool fullName)
        {
            Debug.Assert(entityDescriptor != null);
            Debug.Assert(entityDescriptor.TypeKeyInfoDescriptor != null);

            string className;
            if (!entityDescriptor.IsClassKeyNested())
                className = entityDescriptor.TypeKeyInfoDescriptor.GetKeyClassName(entityDescriptor.TypeInfoDescriptor);
            else
                className = entityDescriptor.TypeKeyInfoDescriptor.GetKeyClassName(entityDescriptor.TypeInfoDescriptor).Split('+').Last();

            if (fullName)
            {
                if (entityDescriptor.HasBaseClass())
                {
                    className = entityDescriptor.TypeInfoDescriptor.GetEntityKeyParentClass() + "." + className;
                }
                else
                {
                    className = entityDescriptor.GetClassName() + "." + className;
                }
                
            }
            return className;
        }

        /// <summary>
        /// Reads TypeInfoDescriptor directly, so unlike GetClassName it has no fallback when that
        /// descriptor is null.
        /// </summary>
        public static bool HasBaseClass(this IEntityDescriptor entityDescriptor)
        {
            return entityDescriptor.TypeInfoDescriptor.HasBaseClass();
        }

        /// <summary>
        /// The result does not depend on the descriptor; it is always BaseKey's type name.
        /// </summary>
        public static string GetClassKeyBaseClassAsString(this IEntityDescriptor entityDescriptor)
        {
            Debug.Assert(entityDescriptor != null);
            return typeof (BaseKey).Name;
        }

        /// <summary>
        /// '+' is the separator reflected type names use for nested types. Its presence in the
        /// reported key class name therefore marks a key declared inside another class.
        /// </summary>
        public static bool IsClassKeyNested(this IEntityDescriptor entityDescriptor)
        {
            Debug.Assert(entityDescriptor != null);
            Debug.Assert(entityDescriptor.TypeKeyInfoDescriptor != null);
            return entityDescriptor.TypeKeyInfoDescriptor.GetKeyClassName(entityDescriptor.TypeInfoDescriptor).Contains("+");
        }


        /// <summary>
        /// Each call starts with a fresh dictionary, so repeated calls do not share results. The
        /// returned sequence is a Select over that dictionary after the walk has filled it.
        /// </summary>
        public static System.Collections.Generic.IEnumerable<IEntityDescriptor> GetAllEntities(this IEntityDescriptor entityDescriptor)
        {
            Debug.Assert(entityDescriptor!=null);
            System.Collections.Generic.IDictionary<string, IEntityDescriptor> visited = new System.Collections.Generic.Dictionary<string, IEntityDescriptor>();
            return entityDescriptor.GetAllEntitiesCore(visited);
        }

        private static System.Collections.Generic.IEnumerable<IEntityDescriptor> GetAllEntitiesCore(this IEntityDescriptor entityDescriptor, System.Collections.Generic.IDictionary<string, IEntityDescriptor> visited)
        {

            // A free extension adds nothing and the dictionary comes back unchanged, so a
            // top-level call on one yields an empty sequence.
            if (!entityDescriptor.IsFreeExtension)
            {
                VisitEntities(entityDescriptor, visited);
            }

            // Returns the whole shared dictionary, not only what this call added. Callers
            // therefore find every entry already present.
            return visited.Select(k => k.Value);
        }

        private static void VisitEntities(this IEntityDescriptor entityDescriptor, System.Collections.Generic.IDictionary<string, IEntityDescriptor> visited)
        {
            // Stops at an entity already collected, which also ends cycles between relations.
            if (visited.ContainsKey(entityDescriptor.EntityName))
                return;
            // Each descriptor in the list MetaDataService returns for this entity is recorded
            // before its relations are followed, so recursion back into it stops at the
            // ContainsKey checks.
            var rootandSubEntities = MetaDataService.GetBaseEntityDescriptorsAndCurrent(entityDescriptor);

            foreach (var entityDes in rootandSubEntities)
            {
                if (visited.ContainsKey(entityDes.EntityName))
                    continue;

                visited.Add(entityDes.EntityName, entityDes);

                // Relations whose dependent entity is the starting entity, free extensions and
                // extendibility relations are not followed. The recursive call fills the same
                // dictionary.
                foreach (var internalRelation in entityDes.InternalRelations.Where(irel => irel.DependentEntityDescriptor.EntityName != entityDescriptor.EntityName && !irel.IsFreeExtension && !irel.IsRelationToExtendibility))
                {
                    foreach (var entity in internalRelation.DependentEntityDescriptor.GetAllEntitiesCore(visited))
                    {
                        if (!visited.ContainsKey(entity.EntityName))
                            visited.Add(entity.EntityName, entity);
                    }
                }
            }
        }

        /// <summary>
        /// Entity files always go to the Entity folder. Only UnitTestServer changes the name,
        /// adding Tests before .cs, and the default project type is Server.
        /// </summary>
        internal static string GetCompilationUnitName(this IEntityDescriptor entityDescriptor,
                                                      IFileSystemStructure fileSystemStructure, ProjectType type = Model.ProjectType.Server)
        {
            var path = fileSystemStructure.GetLocationFor(SourceType.Entity);
            var cu = GetClassName(entityDescriptor);
            if (type == ProjectType.UnitTestServer)
                cu += "Tests";
            
            return FileUtils.SetExtension(FileUtils.Combine(path, cu), "cs");
        }

        static readonly System.Collections.Generic.IEqualityComparer<IEntityDescriptor> Enteqcomparer = new MetaDataService.EntityDescriptorEqualityComparer();

        /// <summary>
        /// Returns the property of the single ordering info flagged as row number, or null when
        /// none is flagged, and throws MetadataException when there are several. Count and First
        /// each enumerate the filtered sequence again.
        /// </summary>
        internal static string GetRowNumberPropertyName(this IEntityDescriptor entityDescriptor)
        {
            var oiarray = entityDescriptor.OrderingInfos.Where(oi => oi.IsRowNumber);
            if (oiarray.Count() > 1)
            {
                throw new Exceptions.MetadataException(string.Format("More than one RowNumberProperty defined for entity '{0}'",entityDescriptor.EntityName));
            }
            if (oiarray.Count() == 1)
            {
                return oiarray.First().PropertyName;
            }
            return null;
            
        }
    }

   
}
