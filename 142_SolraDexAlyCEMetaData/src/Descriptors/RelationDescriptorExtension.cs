/*
 * Extension helpers that classify an IRelationDescriptor by its dependent side, each throwing
 * ArgumentNullException for a null relation.
 */
using System.Linq;

namespace SolraDex.AlyCE.MetaData.Descriptors
{
    public static class RelationDescriptorExtension
    {
        public static bool IsFree(this IRelationDescriptor relation)
        {
            if (relation == null)
            {
                throw new System.ArgumentNullException("relation");
            }

            // True for that fixed dependent entity name or when the relation flags itself as a
            // free extension.
            return relation.DependentEntityDescriptor.EntityName == "AttributiEstesiValoriCO" || relation.IsFreeExtension;
        }

        public static bool IsSingleMultiplicity(this IRelationDescriptor relation)
        {
            if (relation == null)
            {
                throw new System.ArgumentNullException("relation");
            }

            // Only "*" counts as many; "1", "0..1" or null all return true.
            return relation.DependentMultiplicity != "*";
        }

        private static bool ForeignKeysIsPrimaryKeys(IRelationDescriptor relationDescriptor)
        {
            if (relationDescriptor == null)
            {
                throw new System.ArgumentNullException("relationDescriptor");
            }

            // True when every dependent association property matches, by name, a dependent entity
            // property mapped as a DB key; an empty association list yields true.
            return relationDescriptor.DependentAssociationProperties
                .All(depAssProp => relationDescriptor.DependentEntityDescriptor.Properties
                    .Any(prop => prop.PropertyName == depAssProp.PropertyName && prop.PropertyDBMapDescriptor.IsDbKey));
        }
    }
}
