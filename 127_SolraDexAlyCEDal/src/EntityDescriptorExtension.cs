namespace SolraDex.AlyCE.Dal
{
    using System.Collections.Generic;
    using System.Linq;
    using SolraDex.AlyCE.MetaData.Descriptors;

    /// <summary>
    /// The EntityDescriptorExtension class.
    /// </summary>
    public static class EntityDescriptorExtension
    {
    /// <summary>
    /// The InternalRelations.
    /// </summary>
    /// <param name="entityDescriptor">The entityDescriptor<see cref="IEntityDescriptor"/>.</param>
    /// <returns>The <see cref="IEnumerable{IRelationDescriptor}"/>.</returns>
        public static IEnumerable<IRelationDescriptor> InternalRelations(this IEntityDescriptor entityDescriptor)
        {
            // Relations are gathered from the most derived entity up through each base entity, so
            // the result lists this entity's own relations first, then its base's, and so on. The
            // recursion stops at the first descriptor without a base entity.
            if (entityDescriptor.TypeInfoDescriptor.BaseEntityDescriptor == null)
            {
                // With no base entity the descriptor's own collection is returned as is, not a
                // copy.
                return entityDescriptor.InternalRelations;
            }

            // Concat is lazy, so the base chain is walked only when the result is enumerated; a
            // deep hierarchy gives one nested Concat per level.
            return entityDescriptor.InternalRelations.Concat(entityDescriptor.TypeInfoDescriptor.BaseEntityDescriptor
                .InternalRelations());
        }

        // ReSharper disable once InconsistentNaming
        /// <summary>
        /// The GetDLevel.
        /// </summary>
        /// <param name="relationDescriptor">The relationDescriptor<see cref="IRelationDescriptor"/>.</param>
        /// <returns>The <see cref="string"/>.</returns>
        internal static string GetDLevel(this IRelationDescriptor relationDescriptor)
        {
            // Yields null when the relation has no related level, so callers must accept a null
            // level name.
            return relationDescriptor.RelatedDLevel?.DeserializationLevel;
        }

    /// <summary>
    /// The ExternalRelations.
    /// </summary>
    /// <param name="entityDescriptor">The entityDescriptor<see cref="IEntityDescriptor"/>.</param>
    /// <returns>The <see cref="IEnumerable{IRelationDescriptor}"/>.</returns>
        public static IEnumerable<IRelationDescriptor> ExternalRelations(this IEntityDescriptor entityDescriptor)
        {
            // Same walk as for internal relations: own external relations first, then those of
            // each base entity in turn.
            if (entityDescriptor.TypeInfoDescriptor.BaseEntityDescriptor == null)
            {
                return entityDescriptor.ExternalRelations;
            }

            return entityDescriptor.ExternalRelations.Concat(entityDescriptor.TypeInfoDescriptor.BaseEntityDescriptor
                .ExternalRelations());
        }
    }
}
