/*
 * Factory that returns a DefaultLookupManager for a lookup name; the entity name stays null unless
 * one is given.
 */
namespace SolraDex.AlyCE.Services.Managers
{
    using global::SolraDex.AlyCE.DomainModel;
    using global::SolraDex.AlyCE.Services.Common;
    using global::SolraDex.AlyCE.Services.Common.DTO;
    using global::SolraDex.AlyCE.Services.Common.Params;
    using global::SolraDex.AlyCE.Services.Common.Results;

    public static class LookupManager
    {
        public static ILookupManager Default(string lookupName, string entityName = null)
        {
            return new DefaultLookupManager(lookupName, entityName);
        }
    }
}
