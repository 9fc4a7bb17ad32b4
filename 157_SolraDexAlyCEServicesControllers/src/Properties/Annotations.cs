using System;

namespace SolraDex.AlyCE.Services.Controllers
{
    // The code-analysis annotations that the metadata controllers put on their members
    // ([NotNull], [CanBeNull]); they carry no behaviour.

    [AttributeUsage(AttributeTargets.Method | AttributeTargets.Parameter | AttributeTargets.Property | AttributeTargets.Delegate | AttributeTargets.Field)]
    internal sealed class NotNullAttribute : Attribute
    {
    }

    [AttributeUsage(AttributeTargets.Method | AttributeTargets.Parameter | AttributeTargets.Property | AttributeTargets.Delegate | AttributeTargets.Field)]
    internal sealed class CanBeNullAttribute : Attribute
    {
    }
}
