using System;
using System.Linq;

namespace SolraDex.AlyCE.ProjectGenerator.Utils
{
    internal static class EnumHelper
    {
        /// <summary>
        /// The attribute of the enum member, or null when the member has none.
        /// </summary>
        public static TAttribute GetCustomAttribute<TAttribute, TEnum>(TEnum value)
            where TAttribute : Attribute
        {
            var member = typeof(TEnum).GetMember(value.ToString()).FirstOrDefault();
            return member == null ? null : (TAttribute)Attribute.GetCustomAttribute(member, typeof(TAttribute));
        }
    }
}
