/*
 * Fluent step that produces a TResult from a resource id; Then returns a further step.
 */
using System;

namespace SolraDex.AlyCE.Services.Common.Results
{
    public interface IResourceExtension<TResult>
    {
        IResourceExtension<TResult> Then { get; }

        TResult ResourceId(String resourceId);
    }
}
