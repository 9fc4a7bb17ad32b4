/*
 * Lists get the shared record operations plus a search by title, statistics per list, and three
 * parallel groups for companies, contacts and leads. Each group reads and saves a list's
 * membership conditions, reads member ids or members, inserts members, and queries member emails
 * with an EMailNormalizeType. The groups mirror each other member for member, so a change to one
 * group's signatures has a counterpart in the other two.
 */
using System.Threading.Tasks;
using Newtonsoft.Json.Linq;
using SolraDex.EasyCRM.EasyLink.DataModels;

namespace SolraDex.EasyCRM.EasyLink.Contracts.Proxies
{
    // ReSharper disable once InconsistentNaming
    public interface IWebApiClientListsProxy :
        IWebApiClientBusinessObjectProxy
    {
        /// <summary>
        /// Paged like the other find methods: skip 0 and top 100 by default.
        /// </summary>
        Task<long[]> FindIdsByTitle(string title, int skip = 0, int top = 100);

        /// <summary>
        /// Statistics come back as an untyped JSON object for the given list id.
        /// </summary>
        Task<JObject> GetStats(long id);

        #region Companies
        /// <summary>
        /// Conditions travel as JSON objects in both directions. Saving reports success as a bool,
        /// while inserting returns an int.
        /// </summary>
        Task<JObject> GetCompaniesConditionsByListId(long id);
        Task<long[]> GetCompaniesIdsByListId(long id);
        Task<int> InsertCompaniesIntoListByListId(long id, JObject items);
        Task<bool> SaveCompaniesConditionsByListId(long id, JObject conditions);
        Task<JObject> GetCompaniesByListId(long id);

        /// <summary>
        /// The search variant takes only a filter object; unlike its neighbours, it has no list id
        /// or email type parameter.
        /// </summary>
        Task<JObject> SearchCompaniesEmailsByListId(JObject filter);
        /// <summary>
        /// The plural Emails and singular Email forms share the same parameters: list id and
        /// normalization type.
        /// </summary>
        Task<JObject> GetCompaniesEmailsByListId(long id, EMailNormalizeType emailType);
        Task<JObject> GetCompaniesEmailByListId(long id, EMailNormalizeType emailType);
        /// <summary>
        /// The per-record variants add a boId after the email type, with the same plural and
        /// singular pair.
        /// </summary>
        Task<JObject> GetCompanyEmailsByListId(long id, EMailNormalizeType emailType, long boId);
        Task<JObject> GetCompanyEmailByListId(long id, EMailNormalizeType emailType, long boId);
        #endregion

        #region Contacts
        Task<JObject> GetContactsConditionsByListId(long id);
        Task<long[]> GetContactsIdsByListId(long id);
        Task<int> InsertContactsIntoListByListId(long id, JObject items);
        Task<bool> SaveContactsConditionsByListId(long id, JObject conditions);
        Task<JObject> GetContactsByListId(long id);

        Task<JObject> SearchContactsEmailsByListId(JObject filter);
        Task<JObject> GetContactsEmailsByListId(long id, EMailNormalizeType emailType);
        Task<JObject> GetContactsEmailByListId(long id, EMailNormalizeType emailType);
        Task<JObject> GetContactEmailsByListId(long id, EMailNormalizeType emailType, long boId);
        Task<JObject> GetContactEmailByListId(long id, EMailNormalizeType emailType, long boId);
        #endregion

        #region Leads
        Task<JObject> GetLeadsConditionsByListId(long id);
        Task<long[]> GetLeadsIdsByListId(long id);
        Task<int> InsertLeadsIntoListByListId(long id, JObject items);
        Task<bool> SaveLeadsConditionsByListId(long id, JObject conditions);
        Task<JObject> GetLeadsByListId(long id);

        Task<JObject> SearchLeadsEmailsByListId(JObject filter);
        Task<JObject> GetLeadsEmailsByListId(long id, EMailNormalizeType emailType);
        Task<JObject> GetLeadsEmailByListId(long id, EMailNormalizeType emailType);
        Task<JObject> GetLeadEmailsByListId(long id, EMailNormalizeType emailType, long boId);
        Task<JObject> GetLeadEmailByListId(long id, EMailNormalizeType emailType, long boId);
        #endregion
    }
}
