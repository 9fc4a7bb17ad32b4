/*
 * Declares the operations common to CRM record types: paged queries for changes since a date,
 * reads and writes of single items as JSON objects, deletes with a chosen mode, lookups by
 * external reference, and links between a client-side string id and a numeric CRM id.
 */
using System;
using Newtonsoft.Json.Linq;
using System.Threading.Tasks;
using SolraDex.EasyCRM.EasyLink.DataModels;

namespace SolraDex.EasyCRM.EasyLink.Contracts.Proxies
{
    public interface IWebApiClientBusinessObjectProxy : IWebApiClientAuthenticatedProxy
    {
        /// <summary>
        /// Paging is by skip and top, so with the defaults a call asks for the first 100 ids; the
        /// next page is skip 100.
        /// </summary>
        Task<long[]> GetAllIdsModifiedSince(DateTime from, int skip = 0, int top = 100);

        Task<JArray> GetAllItemsModifiedSince(DateTime from, int skip = 0, int top = 100, params string[] fields);

        Task<JObject> Get(long id);

        Task<long> Create(JObject item);

        Task<long> Update(JObject item);

        /// <summary>
        /// DeleteMode.Unspecified is the default; GetDeleteModes lists the modes that may be passed
        /// here.
        /// </summary>
        Task<bool> Delete(long id, DeleteMode mode = DeleteMode.Unspecified);

        Task<DeleteMode[]> GetDeleteModes();

        /// <summary>
        /// By default, items already deleted are left out of the match.
        /// </summary>
        Task<long[]> FindIdsByExternalReference(string externalReference, bool excludeDeletedItems = true);

        Task<JObject> GetItemByExternalReference(string externalReference, bool excludeDeletedItems = true);

        Task<bool> DeleteByExternalReference(string externalReference, bool excludeDeletedItems = true, DeleteMode mode = DeleteMode.Unspecified);

        /// <summary>
        /// The mapped and not-mapped queries page like the others; the date bound is optional and
        /// null by default.
        /// </summary>
        Task<long[]> GetMappedIds(DateTime? minimumLastModifiedDate = null, bool excludeDeletedItems = true, int skip = 0, int top = 100);
        Task<long[]> GetNotMappedIds(DateTime? minimumLastModifiedDate = null, bool excludeDeletedItems = true, int skip = 0, int top = 100);

        Task<JArray> GetMappedItems(DateTime? minimumLastModifiedDate = null, bool excludeDeletedItems = true, int skip = 0, int top = 100, params string[] fields);
        Task<JArray> GetNotMappedItems(DateTime? minimumLastModifiedDate = null, bool excludeDeletedItems = true, int skip = 0, int top = 100, params string[] fields);

        /// <summary>
        /// Map takes the client's string id first and the CRM id second; Unmap takes the same pair.
        /// </summary>
        Task Map(string clientId, long crmId);
        Task Unmap(string clientId, long crmId);
    }
}
