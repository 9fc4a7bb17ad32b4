/*
 * Holds a named value used to fill %Name% placeholders, with equality that compares only the name,
 * ignoring case and value.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;

namespace SolraDex.AlyCE.ProjectGenerator.Services
{
    [DebuggerDisplay("{Name} : {Value}")]
    public class GenerationVariable
    {
        /// <summary>
        /// Compares by name only, like Equals, so "OutDir" and "OUTDIR" are equal even when their
        /// values differ; this suits sets or dictionaries keyed by variable.
        /// </summary>
        public static IEqualityComparer<GenerationVariable> VariableComparer { get { return VariableComparerInstance; } }

        private static readonly IEqualityComparer<GenerationVariable> VariableComparerInstance = new NameEqualityComparer();

        public string Name { get; private set; }
        public string Value { get; private set; }

        /// <summary>
        /// Reached only after the null and type checks in Equals(object).
        /// </summary>
        protected bool Equals(GenerationVariable other)
        {
            return string.Equals(Name, other.Name, StringComparison.OrdinalIgnoreCase);
        }

        public override bool Equals(object obj)
        {
            if (ReferenceEquals(null, obj)) return false;
            if (ReferenceEquals(this, obj)) return true;
            // The runtime types must match exactly, so a subclass instance never equals a base
            // instance that has the same name.
            if (obj.GetType() != GetType()) return false;
            return Equals((GenerationVariable) obj);
        }

        public override int GetHashCode()
        {
            // The name is lower-cased so names that differ only in case hash alike, in line with
            // the case-insensitive Equals; a null name hashes to 0.
            return Name != null ? Name.ToLowerInvariant().GetHashCode() : 0;
        }

        public GenerationVariable(string name, string value)
        {
            Name = name;
            Value = value;
        }

        private sealed class NameEqualityComparer : IEqualityComparer<GenerationVariable>
        {
            public bool Equals(GenerationVariable x, GenerationVariable y)
            {
                if (ReferenceEquals(x, y)) return true;
                if (ReferenceEquals(x, null)) return false;
                if (ReferenceEquals(y, null)) return false;
                // Applies the same exact-type rule as Equals(object).
                if (x.GetType() != y.GetType()) return false;
                return string.Equals(x.Name, y.Name, StringComparison.OrdinalIgnoreCase);
            }

            public int GetHashCode(GenerationVariable obj)
            {
                return obj.Name != null ? obj.Name.ToLowerInvariant().GetHashCode() : 0;
            }
        }
    }
}
