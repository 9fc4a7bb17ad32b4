/*
 * Turns an options object into one space-separated string by formatting each property marked with
 * TestFormatAttribute through that attribute's format string.
 */
using System;
using System.Collections;
using System.Linq;
using System.Reflection;
using System.Text;
using SolraDex.AlyCE.ProjectGenerator.Config;
using SolraDex.AlyCE.ProjectGenerator.Model;

namespace SolraDex.AlyCE.ProjectGenerator.Utils
{
    internal static class ObjectStringFormatter
    {
        /// <summary>
        ///   Formats the properties of the option marked with a test format into a single string.
        /// </summary>
        /// <param name="option"> The option. </param>
        public static string FormatOption(object option)
        {
            // Only properties declared on the option's runtime type are considered, not inherited
            // ones, and they are taken in reflection order.
            TypeInfo optionType = option.GetType().GetTypeInfo();

            var format = new StringBuilder();

            foreach (PropertyInfo p in
                optionType.DeclaredProperties.Where(
                    p => p.CustomAttributes.Any(a => a.AttributeType == typeof (TestFormatAttribute))))
            {
                TestFormatAttribute testFormat = p.GetCustomAttribute<TestFormatAttribute>();

                object value = p.GetValue(option);

                // Null properties add nothing. Each appended piece is followed by a space, so a
                // non-empty result ends with one; a Normal property with format "-o {0}" and value
                // "out" adds "-o out ".
                if (value != null)
                {
                    switch (testFormat.PropType)
                    {
                        case FormatPropertyType.Normal:
                            format.AppendFormat(testFormat.Format, value).Append(" ");
                            break;
                        case FormatPropertyType.Conditional:
                            // Conditional properties must hold a bool and are written only when
                            // true; Enumerable properties are written once per item.
                            if ((bool) value) format.AppendFormat(testFormat.Format, value).Append(" ");
                            break;
                        case FormatPropertyType.Enumerable:
                            foreach (object item in (IEnumerable) value)
                            {
                                format.AppendFormat(testFormat.Format, item).Append(" ");
                            }
                            break;
                        default:
                            throw new ArgumentOutOfRangeException("option",
                                                                  "Unexpected PropertyType on property name " + p.Name);
                    }
                }
            }

            return format.ToString();
        }
    }
}
