/*
 * Immutable link from a descriptor to a named target with a link type, compared by value.
 * Construction rejects a null or empty target. Equality requires the exact same runtime type, an
 * equal To (ordinal) and the same Type.
 */
using System;

namespace SolraDex.AlyCE.UI.Common.Descriptors.Base
{
    public class Link
    {
        public Link(string to, LinkType type)
        {
            if (String.IsNullOrEmpty(to)) throw new ArgumentNullException("to");
            To = to;
            Type = type;
        }

        public string To { get; private set; }
        public LinkType Type { get; private set; }

        #region Object
        public override string ToString()
        {
            return String.Format("To: {0}, Type: {1}", To, Type);
        }

        protected bool Equals(Link other)
        {
            return String.Equals(To, other.To) && Type == other.Type;
        }

        public override bool Equals(object obj)
        {
            if (ReferenceEquals(null, obj)) return false;
            if (ReferenceEquals(this, obj)) return true;
            if (obj.GetType() != GetType()) return false;
            return Equals((Link)obj);
        }

        public override int GetHashCode()
        {
            // Overflow in the multiplication wraps instead of throwing. The target's hash times
            // 397 is XORed with the enum's integer value, using the same fields as Equals.
            unchecked
            {
                return ((To != null ? To.GetHashCode() : 0) * 397) ^ (int)Type;
            }
        }
        #endregion
    }
}
