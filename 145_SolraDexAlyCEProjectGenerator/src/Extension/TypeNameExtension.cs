using System;
using System.Collections.Generic;

namespace SolraDex.AlyCE.ProjectGenerator.Extension
{
    public static class TypeNameExtension
    {
        private static readonly HashSet<string> ValueTypeKeywords = new HashSet<string>
        {
            "bool", "byte", "sbyte", "char", "decimal", "double", "float", "int", "uint", "long", "ulong", "short", "ushort"
        };

        /// <summary>
        /// Whether a variable of the named type can hold null: a nullable value type ("int?",
        /// "System.Nullable`1[...]", "Nullable&lt;...&gt;") or a reference type. A name that is no
        /// known value type counts as a reference type.
        /// </summary>
        public static bool IsNullableType(this string typeName)
        {
            if (string.IsNullOrEmpty(typeName))
                return false;
            var name = typeName.Trim();
            if (name.EndsWith("?") || name.Contains("Nullable"))
                return true;
            if (ValueTypeKeywords.Contains(name))
                return false;
            var type = Type.GetType(name, false) ?? Type.GetType("System." + name, false);
            return type == null || !type.IsValueType;
        }
    }
}
