/*
 * Decides whether a CLR type name can already hold null, by checking it against a fixed list of
 * full names of value types.
 */
using System.Collections.Generic;

namespace SolraDex.AlyCE.ProjectGenerator.Extension.Metadata {
    internal static class ExtensionUtils {

        /// <summary>
        /// Entries are full names such as "System.Int32", so they only match full names. A C# alias
        /// like "int" is not in the list.
        /// </summary>
        internal static readonly IList<string> ValueTypes = new List<string>{
                typeof(bool).FullName,
                typeof(byte).FullName,
                typeof(char).FullName,
                typeof(decimal).FullName,
                typeof(double).FullName,
                typeof(System.Enum).FullName,
                typeof(float).FullName,
                typeof(int).FullName,
                typeof(long).FullName,
                typeof(sbyte).FullName,
                typeof(short).FullName,
                typeof(System.DateTime).FullName,
                typeof(System.Guid).FullName
            };

        /// <summary>
        /// Any name not in the list counts as nullable. For example, "System.String" gives true and
        /// "System.Guid" gives false.
        /// </summary>
        internal static bool IsNullableType(string typeName) {
            return !ValueTypes.Contains(typeName);
        }

    }
}
