/*
 * Parameters that carry an internal identifier as a string.
 */
using System;

namespace SolraDex.AlyCE.Services.Common.Params.Internals
{
    public interface IInternalParams
    {
        String InternalId { get; }
    }
}
