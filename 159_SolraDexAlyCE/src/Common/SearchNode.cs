/*
 * Abstract base for nodes of a search tree that are either groups or single elements, serialized
 * as data contracts, each carrying a logical operator. Completion is defined by subclasses through
 * IsNotCompleted, and equality and hashing both rest on the node's ToString text.
 */
using System;
using System.Runtime.Serialization;

namespace SolraDex.AlyCE.Common
{
    /// <summary>
    /// The KnownType attributes let the data contract serializer rebuild SearchGroup and
    /// SearchElement instances where only SearchNode is declared.
    /// </summary>
    [DataContract]
    [KnownType(typeof(SearchGroup))]
    [KnownType(typeof(SearchElement))]
    public abstract class SearchNode
    {
        [DataMember]
        public SearchLogicalOperators Operator { get; set; }

        /// <summary>
        /// Ritorna <c>true</c> se il gruppo o l'elemento di ricerca è incompleto.
        /// </summary>
        /// <returns>True se incompleto.</returns>
        public abstract bool IsNotCompleted();

        /// <summary>
        /// Ritorna <c>true</c> se il gruppo o l'elemento di ricerca è completo.
        /// </summary>
        /// <returns>True se completo.</returns>
        public bool IsCompleted()
        {
            return !IsNotCompleted();
        }

        /// <summary>
        /// Maps a comparer to its display text, a symbol for ordering comparisons and Italian words
        /// for text matches.
        /// </summary>
        public static string GetFiltriComparerDescription(SearchComparer comparer)
        {
            switch (comparer)
            {
                case SearchComparer.Equal: return "=";
                case SearchComparer.NotEqual: return "<>";
                case SearchComparer.GreaterThan: return ">";
                case SearchComparer.LessThan: return "<";
                case SearchComparer.GreaterOrEqualThan: return ">=";
                case SearchComparer.LessOrEqualThan: return "<=";
                case SearchComparer.Contains: return "contiene";
                case SearchComparer.NotContains: return "non contiene";
                case SearchComparer.StartsWith: return "inizia per";
                case SearchComparer.EndsWith: return "termina per";
                // Any comparer value outside the ten cases above throws rather than yielding empty
                // text.
                default: throw new ArgumentOutOfRangeException("comparer", comparer, null);
            }
        }

        public abstract string GetDescription(IGetDescription provider);

        /// <summary>
        /// Two nodes are equal when their ToString outputs match, so equality depends entirely on
        /// how ToString renders a node.
        /// </summary>
        protected bool Equals(SearchNode other)
        {
            var usingToString = ToString();
            var otherUsingToString = other.ToString();
            return string.Equals(usingToString, otherUsingToString);
        }

        public override bool Equals(object obj)
        {
            if (ReferenceEquals(null, obj)) return false;
            if (ReferenceEquals(this, obj)) return true;
            // Only nodes of the exact same runtime type can be equal, so a group never equals an
            // element even if their texts match.
            if (obj.GetType() != GetType()) return false;
            return Equals((SearchNode)obj);
        }

        /// <summary>
        /// Hashing the same ToString text keeps equal nodes on equal hash codes.
        /// </summary>
        public override int GetHashCode()
        {
            return ToString().GetHashCode();
        }
    }
}
