/*
 * Extension helpers that read relation metadata and produce the names, types, access modifiers and
 * multiplicities needed to generate navigation properties and backing fields. The public
 * table-name methods take an isExternal flag and swap principal and dependent, so callers can see
 * the relation from either side. Multiplicity strings are parsed into MultiplicityTypeEnum, which
 * then decides whether a navigation is Single or Collection. That choice feeds the property-name
 * suffix and the property type. ReverseIfNeeded returns a swapped clone of the relation rather
 * than changing the original when an internal relation has a many principal side.
 */
using System;
using System.ComponentModel;
using System.Linq;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.ProjectGenerator.Exceptions;
using SolraDex.AlyCE.ProjectGenerator.Model;
using SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities;
using SolraDex.AlyCE.ProjectGenerator.Utils;
using SolraDex.AlyCE.EdmxGenerator;

namespace SolraDex.AlyCE.ProjectGenerator.Extension.Metadata
{
    [EditorBrowsable(EditorBrowsableState.Never)]
    internal static class RelationDescriptorExtension
    {
        /// <summary>
        /// With isExternal true the two sides swap: the principal table is read from the dependent
        /// association properties. The call resolves to the private one-argument overload, not back
        /// to this method.
        /// </summary>
        public static string GetPrincipalTableName(this IRelationDescriptor relation, bool isExternal)
        {
            return isExternal ? GetDependentTableName(relation) : GetPrincipalTableName(relation);
        }
        /// <summary>
        /// Mirror of the method above: with isExternal true the dependent table comes from the
        /// principal association properties.
        /// </summary>
        public static string GetDependentTableName(this IRelationDescriptor relation, bool isExternal)
        {
            return isExternal ? GetPrincipalTableName(relation) : GetDependentTableName(relation);
        }
        /// <summary>
        /// Only DB-mapped principal properties count. There must be at least one, each must carry a
        /// DB map descriptor, and all must map to the same table. Any breach throws
        /// MetadataException naming the relation and both entities.
        /// </summary>
        private static string GetPrincipalTableName(IRelationDescriptor relation)
        {
            Check.NotNull(relation);

            var principalProperties = relation.PrincipalAssociationProperties.Where(p => p.IsDBMapped).ToList();
            if (!principalProperties.Any())
            {
                throw new MetadataException(
                    string.Format(
                        "The relation RelationName = {0} between principal entity {1} and {2} has count = 0 PrincipalAssociationProperties",
                        relation.RelationName,
                        relation.PrincipalEntityDescriptor.EntityName,
                        relation.DependentEntityDescriptor.EntityName));
            }

            // This check comes before the table lookup below, which reads
            // PropertyDBMapDescriptor.TableName on every property.
            if (principalProperties.Any(p => p.PropertyDBMapDescriptor == null))
            {
                throw new MetadataException(
                    string.Format(
                        "The relation RelationName = {0} between principal entity {1} and {2} has some PrincipalAssociationsProperties not db mapped. Consider using ExternalNotDBMapped field in case of external relation not db mapped.",
                        relation.RelationName,
                        relation.PrincipalEntityDescriptor.EntityName,
                        relation.DependentEntityDescriptor.EntityName));
            }

            // For example, two key columns both mapped to "Orders" give a count of 1. Columns
            // mapped to "Orders" and "OrderLines" give 2 and are rejected.
            var distinctTables = principalProperties.Select(p => p.PropertyDBMapDescriptor.TableName).Distinct().Count();

            if (distinctTables > 1)
            {
                throw new MetadataException(
                    string.Format(
                        "The relation RelationName = {0} between principal entity {1} and {2} PrincipalAssociationProperties maps to more than 1 table name, this is not supported",
                        relation.RelationName,
                        relation.PrincipalEntityDescriptor.EntityName,
                        relation.DependentEntityDescriptor.EntityName));
            }

            // Every remaining property maps to the same table, so the first one stands for all of
            // them.
            var principalProperty = principalProperties.First();
            return principalProperty.PropertyDBMapDescriptor.TableName;
        }

        /// <summary>
        /// Uses the same rules as the principal version, applied to the DB-mapped dependent
        /// association properties.
        /// </summary>
        private static string GetDependentTableName(IRelationDescriptor relation)
        {
            Check.NotNull(relation);

            var dependentProperties = relation.DependentAssociationProperties.Where(p => p.IsDBMapped).ToList();
            if (!dependentProperties.Any())
            {
                throw new MetadataException(
                    string.Format(
                        "The relation RelationName = {0} between principal entity {1} and {2} has count = 0 DependentAssociationProperties",
                        relation.RelationName,
                        relation.PrincipalEntityDescriptor.EntityName,
                        relation.DependentEntityDescriptor.EntityName));
            }
        
            var distinctTables = dependentProperties.Select(p => p.PropertyDBMapDescriptor.TableName).Distinct().Count();

            if (distinctTables > 1)
            {
                throw new MetadataException(
                    string.Format(
                        "The relation RelationName = {0} between principal entity {1} and {2} PrincipalAssociationProperties maps to more than 1 table name, this is not supported",
                        relation.RelationName,
                        relation.PrincipalEntityDescriptor.EntityName,
                        relation.DependentEntityDescriptor.EntityName));
            }
      
            var dependentProperty = dependentProperties.First();
            return dependentProperty.PropertyDBMapDescriptor.TableName;
        }

        /// <summary>
        /// Builds the backing field name from the dependent navigation property name through
        /// ToBackingFieldName.
        /// </summary>
        public static string GetDependantBackingFieldName(this IRelationDescriptor relationDescriptor)
        {
            return relationDescriptor.DependentNavigationPropertyName.ToBackingFieldName();
        }

        public static string GetPrincipalBackingFieldName(this IRelationDescriptor relationDescriptor)
        {
            return relationDescriptor.PrincipalNavigationPropertyName.ToBackingFieldName();
        }

        /// <summary>
        /// The relation argument is not read. Backing fields are always private.
        /// </summary>
        public static AccessModifier GetBackingFieldAccessModifier(this IRelationDescriptor relationDescriptor)
        {
            return AccessModifier.Private;
        }

        /// <summary>
        /// isChild selects the dependent side's getter modifier; otherwise the principal side's is
        /// used. Both go through ToAccessModifier, which throws on unknown values.
        /// </summary>
        public static AccessModifier GetGetAccessModifier(this IRelationDescriptor relationDescriptor, bool isChild)
        {
            return isChild
                       ? relationDescriptor.DependentNavigationPropertyGetModifier.ToAccessModifier()
                       : relationDescriptor.PrincipalNavigationPropertyGetModifier.ToAccessModifier();
        }

        /// <summary>
        /// Same side selection as the getter, applied to the setter modifiers.
        /// </summary>
        public static AccessModifier GetSetAccessModifier(this IRelationDescriptor relationDescriptor, bool isChild)
        {
            return isChild
                        ? relationDescriptor.DependentNavigationPropertySetModifier.ToAccessModifier()
                        : relationDescriptor.PrincipalNavigationPropertySetModifier.ToAccessModifier();
        }

        public static MultiplicityTypeEnum GetPrincipalMultiplicity(this IRelationDescriptor relationDescriptor)
        {
            return GetMultiplicity(relationDescriptor.PrincipalMultiplicity);
        }

        public static MultiplicityTypeEnum GetDependantMultiplicity(this IRelationDescriptor relationDescriptor)
        {
            return GetMultiplicity(relationDescriptor.DependentMultiplicity);
        }

        /// <summary>
        /// When external, the principal navigation name is used as is, even if empty, and its type
        /// is judged from the principal multiplicity. When internal, an empty or null name gives
        /// null, and the type comes from the dependent multiplicity. "Ext" is appended only when
        /// that type is FakeCollection or FakeSingle.
        /// </summary>
        public static string GetEntityNavigationPropertyName(this IRelationDescriptor relationDescriptor, bool isExternal)
        {
            return isExternal
                    ? relationDescriptor.PrincipalNavigationPropertyName + (GetPrincipalNavigationType(relationDescriptor, true) == NavigationType.FakeCollection || GetPrincipalNavigationType(relationDescriptor, true) == NavigationType.FakeSingle ? "Ext" : "")
                    : (string.IsNullOrEmpty(relationDescriptor.PrincipalNavigationPropertyName) ? null : relationDescriptor.PrincipalNavigationPropertyName + (GetDependantNavigationType(relationDescriptor, false) == NavigationType.FakeCollection || GetDependantNavigationType(relationDescriptor, false) == NavigationType.FakeSingle ? "Ext" : ""));
        }

        /// <summary>
        /// The external flag is passed on but the result depends only on the dependent
        /// multiplicity, e.g. "*" gives Collection.
        /// </summary>
        internal static NavigationType GetDependantNavigationType(this IRelationDescriptor relationDescriptor, bool external)
        {
            return GetNavigationType(relationDescriptor, relationDescriptor.GetDependantMultiplicity(), external);
        }

        internal static NavigationType GetPrincipalNavigationType(this IRelationDescriptor relationDescriptor, bool external)
        {
            return GetNavigationType(relationDescriptor, relationDescriptor.GetPrincipalMultiplicity(), external);
        }

        /// <summary>
        /// Returns true only if every DB key property of the dependent entity appears, matched by
        /// PropertyName, among the dependent association properties. A dependent entity with no DB
        /// key properties also returns true.
        /// </summary>
        internal static bool ForeignKeysIsPrimaryKeys(this IRelationDescriptor relationDescriptor)
        {
            var result = true;

            // foreach portite de cheie => exista in legatura
            IEntityDescriptor dependantEntityDescriptor = relationDescriptor.DependentEntityDescriptor;
            foreach (var keyProp in dependantEntityDescriptor.Properties.Where(p => p.PropertyDBMapDescriptor != null && p.PropertyDBMapDescriptor.IsDbKey))
            {
                if (!relationDescriptor.DependentAssociationProperties.Any(p => p.PropertyName == keyProp.PropertyName))
                {
                    return false;
                }
            }

            return result;
        }

        /// <summary>
        /// Only internal relations whose principal multiplicity is "*" are reversed. Every other
        /// relation is returned as the same instance.
        /// </summary>
        internal static IRelationDescriptor ReverseIfNeeded(this IRelationDescriptor relationDescriptor, bool isInternal)
        {
            if (isInternal)
            {
                if (relationDescriptor.GetPrincipalMultiplicity() == MultiplicityTypeEnum.MultiMulti)
                    return ReverseRelation(relationDescriptor);
            }

            return relationDescriptor;
        }

        /// <summary>
        /// Exact, case-sensitive match: "*" maps to MultiMulti, "01" to OneZeroMulti and "1" to
        /// OneMulti. Anything else, including null or "0..1", throws ArgumentException.
        /// </summary>
        private static MultiplicityTypeEnum GetMultiplicity(string multiplicity)
        {
            switch (multiplicity)
            {
                case "*":
                    return MultiplicityTypeEnum.MultiMulti;
                case "01":
                    return MultiplicityTypeEnum.OneZeroMulti;
                case "1":
                    return MultiplicityTypeEnum.OneMulti;
                default:
                    throw new ArgumentException("Invalid multiplicity " + multiplicity, "multiplicity");
            }
        }

        /// <summary>
        /// External relations that are untyped and have no TypeName fall back to the base entity
        /// type. Untyped ones with a TypeName use it verbatim. Typed ones use the dependent
        /// entity's class or set name. For non-external relations only Collection gives the set
        /// name; every other navigation type gives the class name.
        /// </summary>
        public static string GetNavigationPropertyType(this IRelationDescriptor relationDescriptor, bool isExternal, NavigationType navigationType)
        {
            if (isExternal)
            {
                if (!relationDescriptor.IsTyped && string.IsNullOrEmpty(relationDescriptor.TypeName))
                {
                    switch (navigationType)
                    {
                        // In this mapping FakeCollection pairs with the single entity type and
                        // FakeSingle with the collection type.
                        case NavigationType.Single:
                        case NavigationType.FakeCollection:
                            return typeof(BaseEntity).Name;
                        case NavigationType.FakeSingle:
                        case NavigationType.Collection:
                        default:
                            // typeof(EntityCollection<>).Name carries the generic arity, e.g.
                            // "EntityCollection`1". Cutting at the backtick leaves
                            // "EntityCollection", so the result is "EntityCollection<BaseEntity>".
                            var entityCollectionName = typeof(EntityCollection<>).Name;
                            if (entityCollectionName.Contains("`")) entityCollectionName = entityCollectionName.Substring(0, entityCollectionName.IndexOf('`'));
                            return string.Format("{0}<{1}>", entityCollectionName, typeof(BaseEntity).Name);
                    }
                }

                if (!relationDescriptor.IsTyped && !string.IsNullOrEmpty(relationDescriptor.TypeName))
                {
                    return relationDescriptor.TypeName;
                }

                switch (navigationType)
                {
                    case NavigationType.Single:
                    case NavigationType.FakeCollection:
                        return relationDescriptor.DependentEntityDescriptor.GetClassName();
                    case NavigationType.FakeSingle:
                    case NavigationType.Collection:
                    default:
                        return relationDescriptor.DependentEntityDescriptor.GetClassSetName();
                }
            }

            return navigationType == NavigationType.Collection ? relationDescriptor.DependentEntityDescriptor.GetClassSetName() : relationDescriptor.DependentEntityDescriptor.GetClassName();
        }

        /// <summary>
        /// The relation and external arguments are not read. Both one-sided multiplicities give
        /// Single and "*" gives Collection, so this method never returns FakeSingle or
        /// FakeCollection.
        /// </summary>
        private static NavigationType GetNavigationType(IRelationDescriptor relationDescriptor, MultiplicityTypeEnum multiplicity, bool external)
        {
            switch (multiplicity)
            {
                case MultiplicityTypeEnum.OneMulti:
                case MultiplicityTypeEnum.OneZeroMulti:
                    return NavigationType.Single;
                case MultiplicityTypeEnum.MultiMulti:
                    return NavigationType.Collection;
                default:
                    throw new ArgumentOutOfRangeException("multiplicity", multiplicity, "Unexpected multiplicity value");
            }
        }

        /// <summary>
        /// Works on a clone so the original descriptor stays unchanged. The casts to
        /// RelationDescriptor, EntityDescriptor and PropertyDescriptorCollection throw
        /// InvalidCastException if the relation is built from other implementations.
        /// </summary>
        private static IRelationDescriptor ReverseRelation(IRelationDescriptor relationDescriptor)
        {
            var result = ObjectCloner.CloneObject((RelationDescriptor)relationDescriptor);
            // Only association properties, entity descriptors, multiplicities and navigation
            // property names swap sides. Fields such as RelationName and the navigation get/set
            // modifiers keep the values copied by the clone.
            result.DependentAssociationProperties = (SolraDex.AlyCE.MetaData.Descriptors.PropertyDescriptorCollection)relationDescriptor.PrincipalAssociationProperties;
            result.DependentEntityDescriptor = (EntityDescriptor)relationDescriptor.PrincipalEntityDescriptor;
            result.DependentMultiplicity = relationDescriptor.PrincipalMultiplicity;
            result.DependentNavigationPropertyName = relationDescriptor.PrincipalNavigationPropertyName;

            result.PrincipalAssociationProperties = (SolraDex.AlyCE.MetaData.Descriptors.PropertyDescriptorCollection)relationDescriptor.DependentAssociationProperties;
            result.PrincipalEntityDescriptor = (EntityDescriptor)relationDescriptor.DependentEntityDescriptor;
            result.PrincipalMultiplicity = relationDescriptor.DependentMultiplicity;
            result.PrincipalNavigationPropertyName = relationDescriptor.DependentNavigationPropertyName;

            return result;
        }
    }
}
