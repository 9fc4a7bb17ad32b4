/*
 * Maps enum values to strings read from attributes on their members, and steps an ExecutionContext
 * value forward to the next underlying value.
 */
using System.ComponentModel;
using SolraDex.AlyCE.ProjectGenerator.Model;
using SolraDex.AlyCE.ProjectGenerator.Utils;

namespace SolraDex.AlyCE.ProjectGenerator.Extension
{
    [EditorBrowsable(EditorBrowsableState.Never)]
    internal static class EnumExtension
    {
        public static string ToCode(this AccessModifier modifier)
        {
            var codeAttribute = EnumHelper.GetCustomAttribute<CodeAttribute, AccessModifier>(modifier);
            return codeAttribute.Code;
        }

        public static string ToLocationString(this ProjectType bizType)
        {
            var locationAttribute = EnumHelper.GetCustomAttribute<LocationAttribute, ProjectType>(bizType);
            // All trailing dots are removed, so a location of "Core.Api.." becomes "Core.Api".
            return locationAttribute.Location.TrimEnd('.');
        }

        public static ExecutionContext Increment(this ExecutionContext executionContext)
        {
            // The next value is the underlying integer plus one, so a context whose value is 2
            // yields 3; callers get the result only through the return value.
            int newvalue = (int)executionContext + 1;

            executionContext = (ExecutionContext)newvalue;
            return (ExecutionContext)newvalue;
        }
    }
}
