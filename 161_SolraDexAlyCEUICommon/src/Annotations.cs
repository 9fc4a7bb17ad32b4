using System;

namespace SolraDex.AlyCE.UI.Common
{
    /// <summary>
    /// Marks a parameter that must not be null (a code-analysis annotation; it adds no check).
    /// </summary>
    [AttributeUsage(AttributeTargets.Parameter | AttributeTargets.Property | AttributeTargets.Field | AttributeTargets.ReturnValue | AttributeTargets.Method)]
    internal sealed class NotNullAttribute : Attribute
    {
    }
}
