using System;
using System.Linq;
using SolraDex.AlyCE.MetaData.Descriptors;

namespace SolraDex.AlyCE.DomainModel
{
    /// <summary>
    /// The metadata of an entity's members, read from the entity's descriptor.
    /// </summary>
    public static class BaseEntityExtensions
    {
        /// <summary>
        /// The descriptor of the entity's property with the name, or null when the entity has no
        /// such property (or no metadata).
        /// </summary>
        public static IPropertyDescriptor FindPropertyDescriptor(this BaseEntity entity, string propertyName)
        {
            if (entity == null)
                throw new ArgumentNullException("entity");

            var descriptor = entity.CurrentEntityDescriptor;
            if (descriptor == null || string.IsNullOrEmpty(propertyName) || descriptor.Properties == null)
                return null;

            return descriptor.Properties.FirstOrDefault(p => string.Equals(p.PropertyName, propertyName));
        }

        /// <summary>
        /// The relation whose navigation property on the entity has the name, or null when there
        /// is none.
        /// </summary>
        public static IRelationDescriptor FindRelationDescriptor(this BaseEntity entity, string propertyName)
        {
            if (entity == null)
                throw new ArgumentNullException("entity");

            var descriptor = entity.CurrentEntityDescriptor;
            if (descriptor == null || string.IsNullOrEmpty(propertyName))
                return null;

            var relations = (descriptor.InternalRelations ?? Enumerable.Empty<IRelationDescriptor>())
                .Concat(descriptor.ExternalRelations ?? Enumerable.Empty<IRelationDescriptor>());
            return relations.FirstOrDefault(r => string.Equals(r.PrincipalNavigationPropertyName, propertyName)
                                                 || string.Equals(r.DependentNavigationPropertyName, propertyName));
        }
    }
}
