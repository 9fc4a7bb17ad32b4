using System;
using System.Collections.Generic;

namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities
{
    /// <summary>
    ///     Field base.
    /// </summary>
    public abstract class FieldBase : IAttributeAware, IEquatable<FieldBase>, IDocumentationAware
    {
        /// <summary>
        ///     Constructor.
        /// </summary>
        protected FieldBase()
        {
            // The attribute text is free form; the set drops exact duplicate strings.
            Attributes = new HashSet<string>();
        }

        /// <summary>
        ///     Access modifier.
        /// </summary>
        public AccessModifier AccessModifier { get; set; }

        /// <summary>
        ///     Type.
        /// </summary>
        public string Type { get; set; }

        /// <summary>
        ///     Indicate if static.
        /// </summary>
        public abstract bool IsStatic { get; set; }

        /// <summary>
        ///     Name.
        /// </summary>
        public string Name { get; set; }

        /// <summary>
        ///     Collection of <see cref="string" /> values. Values are free and used for attributes.
        /// </summary>
        public ICollection<string> Attributes { get; private set; }

        /// <summary>
        ///     Indicates whether the current object is equal to another object of the same type.
        /// </summary>
        /// <returns>
        ///     true if the current object is equal to the <paramref name="other" /> parameter; otherwise, false.
        /// </returns>
        /// <param name="other">An object to compare with this object.</param>
        public bool Equals(FieldBase other)
        {
            if (other == null)
            {
                return false;
            }

            if (ReferenceEquals(this, other))
            {
                return true;
            }

            // Equality uses only the name, so fields with the same name but different types or
            // modifiers are equal and collapse in a hash set.
            return string.Equals(Name, other.Name);
        }

        /// <summary>
        ///     Determines whether the specified object is equal to the current object.
        /// </summary>
        /// <returns>
        ///     true if the specified object  is equal to the current object; otherwise, false.
        /// </returns>
        /// <param name="obj">The object to compare with the current object. </param>
        public override bool Equals(object obj)
        {
            if (obj == null)
            {
                return false;
            }

            if (ReferenceEquals(this, obj))
            {
                return true;
            }

            // Unlike Parameter, this accepts any FieldBase subtype, so a FieldInfo and a
            // FieldAssignmentInfo with the same name are equal.
            var other = obj as FieldBase;
            return other != null && Equals(other);
        }

        /// <summary>
        ///     Serves as a hash function for a particular type.
        /// </summary>
        /// <returns>
        ///     A hash code for the current <see cref="M:System.Object" />.
        /// </returns>
        public override int GetHashCode()
        {
            // The hash comes from Name, which can change through its setter; renaming a field
            // while it sits in a hash set makes it unreachable there.
            return (Name != null ? Name.GetHashCode() : 0);
        }

        public IDocumentation Documentation { get; set; }
    }
}
