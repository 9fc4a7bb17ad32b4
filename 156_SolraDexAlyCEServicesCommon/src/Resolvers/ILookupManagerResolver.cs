/*
 * Looks up an ILookupManager by its lookup name.
 */
using SolraDex.AlyCE.Services.Common;

namespace SolraDex.AlyCE.Services.Common.Resolvers
{
    public interface ILookupManagerResolver
    {
        ILookupManager TryResolveLookupManager(string lookupName);
    }
}
