using System;
using System.Collections.Generic;
using System.Diagnostics;
using SolraDex.AlyCE.EdmxGenerator;
using SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities;

namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Edmx
{
    /// <summary>
    ///     A property connecting entities. It exposes the foreign keys
    /// </summary>
    [DebuggerDisplay("Principal = {PrincipalEntityName}, Dependant = {DependentEntityName}")]
    public class EntityNavigationProperty : PropertyBase
    {
        /// <summary>
        /// Two navigation properties are equal only when the base comparison and both association
        /// names match, so one relation with different foreign key names counts as distinct.
        /// </summary>
        protected bool Equals(EntityNavigationProperty other)
        {
            return base.Equals(other) && string.Equals(ModelAssociationName, other.ModelAssociationName) && string.Equals(StoreAssociationName, other.StoreAssociationName);
        }

        public override bool Equals(object obj)
        {
            if (ReferenceEquals(null, obj)) return false;
            if (ReferenceEquals(this, obj)) return true;
            // Requires the exact same runtime type, so a subclass instance is never equal to a
            // base instance.
            if (obj.GetType() != GetType()) return false;
            return Equals((EntityNavigationProperty) obj);
        }

        public override int GetHashCode()
        {
            unchecked
            {
                var hashCode = base.GetHashCode();
                // Multiplying by 397 before the XOR mixes each field into the hash, so swapping
                // the two names changes the result. A null name adds 0.
                hashCode = (hashCode*397) ^ (ModelAssociationName != null ? ModelAssociationName.GetHashCode() : 0);
                hashCode = (hashCode*397) ^ (StoreAssociationName != null ? StoreAssociationName.GetHashCode() : 0);

                // Uses the same fields as Equals, so equal objects always hash alike, as the hash
                // sets that hold these require.
                return hashCode;
            }
        }

        /// <summary>
        ///     Constructor
        /// </summary>
        public EntityNavigationProperty()
        {
            // Each tuple pairs two names, and the set drops duplicate pairs.
            StoreKeys = new HashSet<Tuple<string, string>>();
            ModelKeys = new HashSet<Tuple<string, string>>();
        }

        /// <summary>
        ///     Association name
        ///     Example:
        ///     ModelAssociationName: SolraDex_AlyCE_MetaModel_MetaClass_MetaType_Source
        ///     StoreAssociationName: FK_MetaClass_Type
        /// </summary>
        public string ModelAssociationName { get; set; }

        /// <summary>
        ///     Name of the entity the property is representing
        /// </summary>
        public string PrincipalEntitySetName { get; set; }

        /// <summary>
        ///     Name of the entity the property is contained within
        /// </summary>
        public string DependentEntitySetName { get; set; }

        /// <summary>
        ///     Cardinality of the relation from the principal's perspective
        /// </summary>
        public MultiplicityTypeEnum PrincipalMultiplicity { get; set; }

        /// <summary>
        ///     Cardinality of the relation from the dependant's perspective
        /// </summary>
        public MultiplicityTypeEnum DependantMultiplicity { get; set; }

        /// <summary>
        ///     Name of the class the property is representing
        /// </summary>
        public string PrincipalEntityName { get; set; }

        /// <summary>
        ///     Name of the class the property is contained within
        /// </summary>
        public string DependentEntityName { get; set; }

        /// <summary>
        ///     Name of the property on the entity the property is representing
        /// </summary>
        public string PrincipalPropertyName { get; set; }

        /// <summary>
        ///     Name of the property on the entity the property is representing
        /// </summary>
        public string DependentPropertyName { get; set; }
        
        /// <summary>
        ///     Name of the table exposed by the principal entity
        /// </summary>
        public string PrincipalTableName { get; set; }

        /// <summary>
        ///     Name of the table exposed by the dependent (containing) entity
        /// </summary>
        public string DependentTableName { get; set; }

        /// <summary>
        ///     Foreign keys laid out by their tables
        /// </summary>
        public ICollection<Tuple<string, string>> StoreKeys { get; private set; }
        
        /// <summary>
        ///     Key property names
        /// </summary>
        public ICollection<Tuple<string, string>> ModelKeys { get; private set; }

        /// <summary>
        ///     Foreign key name
        ///     Example:
        ///     FK_MetaClass_Type
        /// </summary>
        public string StoreAssociationName { get; set; }

        public bool IsExternal { get; set; }
        public bool IsForeignKey { get; set; }
    }
}
