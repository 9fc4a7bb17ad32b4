/*
 * Extension methods that resolve a DTO relation to the entity relation behind it, then derive the
 * generated member type and a documentation line. The match uses the entity's principal navigation
 * property name, searched across both internal and external relations.
 */
using System.ComponentModel;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.MetaData.Descriptors.Services;
using System.Diagnostics;
using System.Linq;

namespace SolraDex.AlyCE.ProjectGenerator.Extension.Metadata
{
    [EditorBrowsable(EditorBrowsableState.Never)]
    internal static class DTORelationDescriptor {
        /// <summary>
        /// A single-multiplicity relation to Customer gives "Customer"; any other multiplicity
        /// gives the array type "Customer[]".
        /// </summary>
        public static string GetDTOType(this IDTORelationDescriptor descriptor) {
            Debug.Assert(descriptor != null);

            IDTODescriptor principalDto = descriptor.PrincipalDTO;
            IRelationDescriptor relationDescriptor = descriptor.GetEntityRelationDescriptor();
            
            if (relationDescriptor.IsSingleMultiplicity()) {
                 return descriptor.RelatedDTOName;
            }

            return string.Format("{0}[]", descriptor.RelatedDTOName);
        }

        /// <summary>
        /// Calls Fill on the principal DTO when its entity is not yet linked, so it can be used
        /// before any other lookup. Returns null when no entity relation has the same navigation
        /// property name. Throws if several do.
        /// </summary>
        public static IRelationDescriptor GetEntityRelationDescriptor(this IDTORelationDescriptor descriptor) {

            Debug.Assert(descriptor != null);

            IDTODescriptor principalDto = descriptor.PrincipalDTO;

            Debug.Assert(principalDto != null);

            if (principalDto.Entity == null) {
                principalDto.Fill();
	        }

            IEntityDescriptor entity = principalDto.Entity;

            Debug.Assert(entity != null);

            IRelationDescriptor entityRelation =
                entity.InternalRelations.Concat(entity.ExternalRelations)
                    .SingleOrDefault(
                        r => r.PrincipalNavigationPropertyName.Equals(descriptor.EntityPrincipalNavigationPropertyName));

            return entityRelation;
        }

        /// <summary>
        /// Unlike GetEntityRelationDescriptor, this method does not call Fill, so the principal
        /// DTO's entity must already be linked. Single throws if the navigation name matches zero
        /// or several relations.
        /// </summary>
        public static string GetDocumentation(this IDTORelationDescriptor descriptor) {
            Debug.Assert(descriptor != null);

            IDTODescriptor principalDto = descriptor.PrincipalDTO;

            Debug.Assert(principalDto != null);

            IEntityDescriptor entity = principalDto.Entity;

            Debug.Assert(entity != null);

            // should be one? yes invalid metadata
            IRelationDescriptor entityRelation =
                entity.InternalRelations.Concat(entity.ExternalRelations)
                    .Single(
                        r => r.PrincipalNavigationPropertyName.Equals(descriptor.EntityPrincipalNavigationPropertyName));

            // Produces text such as "Mapped from internal relation Order[One] -> Line[Many]",
            // using the multiplicity values as they print.
            string docs = string.Format("Mapped from {0} relation {1}[{2}] -> {3}[{4}]",
                                        descriptor.IsExternal ? "external" : "internal",
                                        entityRelation.PrincipalEntityDescriptor.EntityName,
                                        entityRelation.PrincipalMultiplicity,
                                        entityRelation.DependentEntityDescriptor.EntityName,
                                        entityRelation.DependentMultiplicity
                );
            return docs;
        }
    }
}
