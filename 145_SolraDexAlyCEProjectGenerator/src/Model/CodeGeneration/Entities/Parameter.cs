using System;

namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities
{
    /// <summary>
    ///     Method parameter
    /// </summary>
    public class Parameter : IEquatable<Parameter>
    {
        /// <summary>
        ///     Type
        /// </summary>
        public string Type { get; set; }

        /// <summary>
        ///     Name
        /// </summary>
        public string Name { get; set; }

        /// <summary>
        ///     Indicates if Ref
        /// </summary>
        public bool IsRef { get; set; }

        /// <summary>
        ///     Indicates whether the current object is equal to another object of the same type.
        /// </summary>
        /// <returns>
        ///     true if the current object is equal to the <paramref name="other" /> parameter; otherwise, false.
        /// </returns>
        /// <param name="other">An object to compare with this object.</param>
        public bool Equals(Parameter other)
        {
            if (other == null)
            {
                return false;
            }

            if (ReferenceEquals(this, other))
            {
                return true;
            }

            // Only the name is compared. Because MethodInfo keeps parameters in a hash set, a
            // second parameter with the same name is silently dropped.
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

            // Requires the exact same runtime type, so subclasses are never equal to base
            // instances.
            if (obj.GetType() != GetType())
            {
                return false;
            }

            return Equals((Parameter) obj);
        }

        /// <summary>
        ///     Serves as a hash function for a particular type.
        /// </summary>
        /// <returns>
        ///     A hash code for the current <see cref="M:System.Object" />.
        /// </returns>
        public override int GetHashCode()
        {
            // Matches Equals by hashing only the name; a null name hashes to 0.
            return (Name != null ? Name.GetHashCode() : 0);
        }
    }
}
