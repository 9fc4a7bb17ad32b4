/*
 * Answers lookup requests for one entity and is identified by both a lookup name and an entity
 * name.
 */
using SolraDex.AlyCE.Services.Common.Params;
using SolraDex.AlyCE.Services.Common.Results;

namespace SolraDex.AlyCE.Services.Common
{
    public interface ILookupManager
    {
        string LookupName { get; }

        string EntityName { get; }

        LookupResult Lookup(LookupParams @params);
    }
}
