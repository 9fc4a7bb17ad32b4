/*
 * Renders a list of deserialization chains as text: each entry is its entity name, then its
 * internal chains in square brackets and its external chains in curly braces, with nested
 * collections formatted the same way through their own ToString. Brackets are left out when a
 * collection is empty.
 */
namespace SolraDex.AlyCE.Dal
{
    using System.Collections.Generic;
    using System.Linq;
    using System.Text;

    /// <summary>
    /// The DeserializationChainCollection class.
    /// </summary>
    public class DeserializationChainCollection : List<DeserializationChain>
    {
    /// <summary>
    /// Returns a string that represents the current object.
    /// </summary>
    /// <returns>A string that represents the current object.</returns>
        public override string ToString()
        {
            // The first element is handled on its own so ", " goes only between entries; chains A
            // and B give "A", a line break, ", B", a line break.
            var enumerator = this.GetEnumerator();
            var result = new StringBuilder();
            if (enumerator.MoveNext())
            {
                var chain = enumerator.Current;
                result.AppendLine(
                    chain.EntityName + (chain.InternalRelationChain.Any()
                        ? $"[{chain.InternalRelationChain}]"
                        : string.Empty) + (chain.ExternalRelationChain.Any()
                            ? $"{{{chain.ExternalRelationChain}}}"
                            : string.Empty));
            }

            // Resumes after the element read by the first MoveNext.
            while (enumerator.MoveNext())
            {
                result.Append(", ");
                var chain = enumerator.Current;
                result.AppendLine(
                    chain.EntityName + (chain.InternalRelationChain.Any()
                        ? $"[{chain.InternalRelationChain}]"
                        : string.Empty) + (chain.ExternalRelationChain.Any()
                            ? $"{{{chain.ExternalRelationChain}}}"
                            : string.Empty));
            }

            // An empty collection yields an empty string.
            return result.ToString();
        }
    }
}
