using System;
using System.Net.Http;
using System.Threading.Tasks;
using Newtonsoft.Json.Linq;
using SolraDex.EasyCRM.EasyLink.DataModels;
using SolraDex.EasyCRM.EasyLink.Contracts;
using SolraDex.EasyCRM.EasyLink.Contracts.Proxies;
using SolraDex.EasyCRM.EasyLink.Utils;
using SolraDex.EasyCRM.EasyLink.Utils.JsonSerialization;

namespace SolraDex.EasyCRM.EasyLink.Implementors.Proxies
{
    /// <summary>
    /// Defines a proxy for accessing to the webapi client methods of business object 'List'.
    /// </summary>
    public class WebApiClientListsProxy : WebApiClientBusinessObjectProxy, IWebApiClientListsProxy
    {
        /// <summary>
        /// Filters business objects by property 'title' and returns the filtered ids.
        /// </summary>
        /// <param name="title">Title</param>
        /// <returns>Ids of filtered business objects.</returns>
        public async Task<Int64[]> FindIdsByTitle(string title, int skip = 0, int top = 100)
        {
            // Single quotes in the title are doubled, and a null title filters on ''. Ids come
            // newest first, 100 per page by default.
            return await HttpUtils.ExecuteRequest<Int64[]>(GetServiceUri(Controller, null, "SearchIds", null, $"$filter=title eq '{EscapeODataLiteral(title)}'&$orderby=id desc&$top={top}&$skip={skip}"), HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer());
        }

        /// <summary>
        /// Retrieves the JSON object that describe the statistical information of the given list.
        /// </summary>
        /// <param name="id">Value that identifies the instance of business object.</param>
        /// <returns>JSON object that represents the object's data.</returns>
        public async Task<JObject> GetStats(Int64 id)
        {
            // The list id is sent as a path segment. The other per-list reads in this class use
            // the same pattern.
            return await HttpUtils.ExecuteRequest<JObject>(GetServiceUri(Controller, null, "Stats", id.ToString(), null), HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer());
        }

        /// <summary>
        /// Retrieves the JSON object that describe the list conditions.
        /// </summary>
        /// <param name="id">Value that identifies the list.</param>
        /// <returns>JSON object that represents the camaign recipient's conditions located in the given list.</returns>
        public async Task<JObject> GetCompaniesConditionsByListId(Int64 id)
        {
            // This reads the stored company conditions of the list.
            // SaveCompaniesConditionsByListId writes them back.
            return await HttpUtils.ExecuteRequest<JObject>(GetServiceUri(Controller, null, "CompaniesConditions", id.ToString(), null), HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer());
        }

        /// <summary>
        /// Retrieves a list of Company's ids filtered by the current conditions of the given list.
        /// </summary>
        /// <param name="id">Value that identifies the list.</param>
        /// <returns>An array that represents the list of Company's ids.</returns>
        public async Task<Int64[]> GetCompaniesIdsByListId(Int64 id)
        {
            // The ids come from the list's current conditions, so they can change after the
            // conditions are saved.
            return await HttpUtils.ExecuteRequest<Int64[]>(GetServiceUri(Controller, null, "CompaniesIds", id.ToString(), null), HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer());
        }

        /// <summary>
        /// Inserts a set of Companies into a list.
        /// </summary>
        /// <param name="id">The identifier of the list.</param>
        /// <param name="items">A JSON object that represents the items to insert into the list.</param>
        /// <returns>The number of Companies inserted into the list.</returns>
        public async Task<int> InsertCompaniesIntoListByListId(Int64 id, JObject items)
        {
            // Unlike the reads, the id is passed to GetServiceUri as "id=" plus the value, in the
            // argument where the reads pass the bare id. The items object becomes the POST body.
            // The reply is read as an int count.
            return await HttpUtils.ExecuteRequest<int>(GetServiceUri(Controller, null, "InsertCompanies", "id=" + id), HttpMethod.Post, ApplicationName, Options, GetAuthTokenContainer(), items);
        }

        /// <summary>
        /// Updates the conditions of a list.
        /// </summary>
        /// <param name="id">The identifier of the list.</param>
        /// <param name="conditions">A JSON object that represents the conditions to update.</param>
        /// <returns>A status value that represents the result of the requested operation.</returns>
        public async Task<bool> SaveCompaniesConditionsByListId(Int64 id, JObject conditions)
        {
            // The reply is read as a bool, so a failure is reported as false only if the service
            // answers that way.
            return await HttpUtils.ExecuteRequest<bool>(GetServiceUri(Controller, null, "SaveCompaniesConditions", "id=" + id), HttpMethod.Post, ApplicationName, Options, GetAuthTokenContainer(), conditions);
        }

        /// <summary>
        /// Retrieves a list of Company filtered by the current conditions of the given list.
        /// </summary>
        /// <param name="id">Value that identifies the list.</param>
        /// <returns>An array that represents the list of CampaignRecipientCompany(s).</returns>
        public async Task<JObject> GetCompaniesByListId(Int64 id)
        {
            // The recipients are returned inside a JObject, not as a bare JSON array.
            return await HttpUtils.ExecuteRequest<JObject>(GetServiceUri(Controller, null, "Companies", id.ToString(), null), HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer());
        }

        /// <summary>
        /// Searches the use-defined e-mails.
        /// </summary>
        /// <param name="filter">Filter object.</param>
        /// <returns>List of CampaignEMail</returns>
        public async Task<JObject> SearchCompaniesEmailsByListId(JObject filter)
        {
            // The list id is not passed separately; any list selection has to be inside the filter
            // body.
            return await HttpUtils.ExecuteRequest<JObject>(GetServiceUri(Controller, null, "SearchCompaniesEmails", null), HttpMethod.Post, ApplicationName, Options, GetAuthTokenContainer(), filter);
        }

        /// <summary>
        /// Returns the emails of the given type from the filtered campaign recipient Company(s).
        /// </summary>
        /// <param name="id">Value that identifies the list.</param>
        /// <param name="emailType">Email type value.</param>
        /// <returns>List of mail addresses.</returns>
        public async Task<JObject> GetCompaniesEmailsByListId(Int64 id, EMailNormalizeType emailType)
        {
            // The email type goes out as its integer value, together with the list id in the query
            // string. For example, id=5 and a type whose value is 2 give id=5&emailType=2.
            return await HttpUtils.ExecuteRequest<JObject>(GetServiceUri(Controller, null, "GetCompaniesEmails", null, $"id={id}&emailType={(int)emailType}"), HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer());
        }

        /// <summary>
        /// Returns main email of the given type from the filtered campaign recipient Company(s).
        /// </summary>
        /// <param name="id">Value that identifies the list.</param>
        /// <param name="emailType">Email type value.</param>
        /// <returns>Mail address.</returns>
        public async Task<JObject> GetCompaniesEmailByListId(Int64 id, EMailNormalizeType emailType)
        {
            // This is the singular GetCompaniesEmail action; compare GetCompaniesEmails.
            return await HttpUtils.ExecuteRequest<JObject>(GetServiceUri(Controller, null, "GetCompaniesEmail", null, $"id={id}&emailType={(int)emailType}"), HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer());
        }

        /// <summary>
        /// Returns the emails of the given type given by one Company.
        /// </summary>
        /// <param name="id">Value that identifies the list.</param>
        /// <param name="emailType">Email type value.</param>
        /// <param name="boId">Value that identifies the business object.</param>
        /// <returns>List of mail addresses.</returns>
        public async Task<JObject> GetCompanyEmailsByListId(Int64 id, EMailNormalizeType emailType, long boId)
        {
            // The boId names one company within list id, and both are sent in the query string.
            return await HttpUtils.ExecuteRequest<JObject>(GetServiceUri(Controller, null, "GetCompanyEmails", null, $"id={id}&emailType={(int)emailType}&boId={boId}"), HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer());
        }

        /// <summary>
        /// Returns main email of the given type given by the selected Company.
        /// </summary>
        /// <param name="id">Value that identifies the list.</param>
        /// <param name="emailType">Email type value.</param>
        /// <param name="boId">Value that identifies the business object.</param>
        /// <returns>Mail address.</returns>
        public async Task<JObject> GetCompanyEmailByListId(Int64 id, EMailNormalizeType emailType, long boId)
        {
            // This returns the main e-mail of a single company, in the same query shape as
            // GetCompanyEmailsByListId.
            return await HttpUtils.ExecuteRequest<JObject>(GetServiceUri(Controller, null, "GetCompanyEmail", null, $"id={id}&emailType={(int)emailType}&boId={boId}"), HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer());
        }

        /// <summary>
        /// Retrieves the JSON object that describe the list conditions.
        /// </summary>
        /// <param name="id">Value that identifies the list.</param>
        /// <returns>JSON object that represents the camaign recipient's conditions located in the given list.</returns>
        public async Task<JObject> GetContactsConditionsByListId(Int64 id)
        {
            // This is the contact version of GetCompaniesConditionsByListId.
            return await HttpUtils.ExecuteRequest<JObject>(GetServiceUri(Controller, null, "ContactsConditions", id.ToString(), null), HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer());
        }

        /// <summary>
        /// Retrieves a list of Contact's ids filtered by the current conditions of the given list.
        /// </summary>
        /// <param name="id">Value that identifies the list.</param>
        /// <returns>An array that represents the list of Contact's ids.</returns>
        public async Task<Int64[]> GetContactsIdsByListId(Int64 id)
        {
            // The ids come from the list's current contact conditions.
            return await HttpUtils.ExecuteRequest<Int64[]>(GetServiceUri(Controller, null, "ContactsIds", id.ToString(), null), HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer());
        }

        /// <summary>
        /// Inserts a set of Contacts into a list.
        /// </summary>
        /// <param name="id">The identifier of the list.</param>
        /// <param name="items">A JSON object that represents the items to insert into the list.</param>
        /// <returns>The number of Contacts inserted into the list.</returns>
        public async Task<int> InsertContactsIntoListByListId(Int64 id, JObject items)
        {
            // The id is passed as "id=" plus the value, as for companies. The reply is read as the
            // number of contacts inserted.
            return await HttpUtils.ExecuteRequest<int>(GetServiceUri(Controller, null, "InsertContacts", "id=" + id), HttpMethod.Post, ApplicationName, Options, GetAuthTokenContainer(), items);
        }

        /// <summary>
        /// Updates the conditions of a list.
        /// </summary>
        /// <param name="id">The identifier of the list.</param>
        /// <param name="conditions">A JSON object that represents the conditions to update.</param>
        /// <returns>A status value that represents the result of the requested operation.</returns>
        public async Task<bool> SaveContactsConditionsByListId(Int64 id, JObject conditions)
        {
            // The new contact conditions are sent as the POST body, and the reply is read as a
            // bool.
            return await HttpUtils.ExecuteRequest<bool>(GetServiceUri(Controller, null, "SaveContactsConditions", "id=" + id), HttpMethod.Post, ApplicationName, Options, GetAuthTokenContainer(), conditions);
        }

        /// <summary>
        /// Retrieves a list of Contact filtered by the current conditions of the given list.
        /// </summary>
        /// <param name="id">Value that identifies the list.</param>
        /// <returns>An array that represents the list of CampaignRecipientContact(s).</returns>
        public async Task<JObject> GetContactsByListId(Int64 id)
        {
            // The recipients are returned inside a JObject.
            return await HttpUtils.ExecuteRequest<JObject>(GetServiceUri(Controller, null, "Contacts", id.ToString(), null), HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer());
        }

        /// <summary>
        /// Searches the use-defined e-mails.
        /// </summary>
        /// <param name="filter">Filter object.</param>
        /// <returns>List of CampaignEMail</returns>
        public async Task<JObject> SearchContactsEmailsByListId(JObject filter)
        {
            // The list has to be selected inside the filter body.
            return await HttpUtils.ExecuteRequest<JObject>(GetServiceUri(Controller, null, "SearchContactsEmails", null), HttpMethod.Post, ApplicationName, Options, GetAuthTokenContainer(), filter);
        }

        /// <summary>
        /// Returns the emails of the given type from the filtered campaign recipient Contact(s).
        /// </summary>
        /// <param name="id">Value that identifies the list.</param>
        /// <param name="emailType">Email type value.</param>
        /// <returns>List of mail addresses.</returns>
        public async Task<JObject> GetContactsEmailsByListId(Int64 id, EMailNormalizeType emailType)
        {
            // The email type is sent as an integer.
            return await HttpUtils.ExecuteRequest<JObject>(GetServiceUri(Controller, null, "GetContactsEmails", null, $"id={id}&emailType={(int)emailType}"), HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer());
        }

        /// <summary>
        /// Returns main email of the given type from the filtered campaign recipient Contact(s).
        /// </summary>
        /// <param name="id">Value that identifies the list.</param>
        /// <param name="emailType">Email type value.</param>
        /// <returns>Mail address.</returns>
        public async Task<JObject> GetContactsEmailByListId(Int64 id, EMailNormalizeType emailType)
        {
            // This is the singular action, returning the main address of each recipient.
            return await HttpUtils.ExecuteRequest<JObject>(GetServiceUri(Controller, null, "GetContactsEmail", null, $"id={id}&emailType={(int)emailType}"), HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer());
        }

        /// <summary>
        /// Returns the emails of the given type given by one Contact.
        /// </summary>
        /// <param name="id">Value that identifies the list.</param>
        /// <param name="emailType">Email type value.</param>
        /// <param name="boId">Value that identifies the business object.</param>
        /// <returns>List of mail addresses.</returns>
        public async Task<JObject> GetContactEmailsByListId(Int64 id, EMailNormalizeType emailType, long boId)
        {
            // The boId picks out one contact within the list.
            return await HttpUtils.ExecuteRequest<JObject>(GetServiceUri(Controller, null, "GetContactEmails", null, $"id={id}&emailType={(int)emailType}&boId={boId}"), HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer());
        }

        /// <summary>
        /// Returns main email of the given type given by the selected Contact.
        /// </summary>
        /// <param name="id">Value that identifies the list.</param>
        /// <param name="emailType">Email type value.</param>
        /// <param name="boId">Value that identifies the business object.</param>
        /// <returns>Mail address.</returns>
        public async Task<JObject> GetContactEmailByListId(Int64 id, EMailNormalizeType emailType, long boId)
        {
            // This returns the main e-mail of one contact.
            return await HttpUtils.ExecuteRequest<JObject>(GetServiceUri(Controller, null, "GetContactEmail", null, $"id={id}&emailType={(int)emailType}&boId={boId}"), HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer());
        }

        /// <summary>
        /// Retrieves the JSON object that describe the list conditions.
        /// </summary>
        /// <param name="id">Value that identifies the list.</param>
        /// <returns>JSON object that represents the camaign recipient's conditions located in the given list.</returns>
        public async Task<JObject> GetLeadsConditionsByListId(Int64 id)
        {
            // This is the lead version of the conditions read.
            return await HttpUtils.ExecuteRequest<JObject>(GetServiceUri(Controller, null, "LeadsConditions", id.ToString(), null), HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer());
        }

        /// <summary>
        /// Retrieves a list of Lead's ids filtered by the current conditions of the given list.
        /// </summary>
        /// <param name="id">Value that identifies the list.</param>
        /// <returns>An array that represents the list of Lead's ids.</returns>
        public async Task<Int64[]> GetLeadsIdsByListId(Int64 id)
        {
            // The ids follow the list's current lead conditions.
            return await HttpUtils.ExecuteRequest<Int64[]>(GetServiceUri(Controller, null, "LeadsIds", id.ToString(), null), HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer());
        }

        /// <summary>
        /// Inserts a set of Leads into a list.
        /// </summary>
        /// <param name="id">The identifier of the list.</param>
        /// <param name="items">A JSON object that represents the items to insert into the list.</param>
        /// <returns>The number of Leads inserted into the list.</returns>
        public async Task<int> InsertLeadsIntoListByListId(Int64 id, JObject items)
        {
            // The reply is read as the number of leads inserted.
            return await HttpUtils.ExecuteRequest<int>(GetServiceUri(Controller, null, "InsertLeads", "id=" + id), HttpMethod.Post, ApplicationName, Options, GetAuthTokenContainer(), items);
        }

        /// <summary>
        /// Updates the conditions of a list.
        /// </summary>
        /// <param name="id">The identifier of the list.</param>
        /// <param name="conditions">A JSON object that represents the conditions to update.</param>
        /// <returns>A status value that represents the result of the requested operation.</returns>
        public async Task<bool> SaveLeadsConditionsByListId(Int64 id, JObject conditions)
        {
            // The reply is read as a bool status.
            return await HttpUtils.ExecuteRequest<bool>(GetServiceUri(Controller, null, "SaveLeadsConditions", "id=" + id), HttpMethod.Post, ApplicationName, Options, GetAuthTokenContainer(), conditions);
        }

        /// <summary>
        /// Retrieves a list of Lead filtered by the current conditions of the given list.
        /// </summary>
        /// <param name="id">Value that identifies the list.</param>
        /// <returns>An array that represents the list of CampaignRecipientLead(s).</returns>
        public async Task<JObject> GetLeadsByListId(Int64 id)
        {
            // The leads are returned inside a JObject.
            return await HttpUtils.ExecuteRequest<JObject>(GetServiceUri(Controller, null, "Leads", id.ToString(), null), HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer());
        }

        /// <summary>
        /// Searches the use-defined e-mails.
        /// </summary>
        /// <param name="filter">Filter object.</param>
        /// <returns>List of CampaignEMail</returns>
        public async Task<JObject> SearchLeadsEmailsByListId(JObject filter)
        {
            // The list has to be selected inside the filter body.
            return await HttpUtils.ExecuteRequest<JObject>(GetServiceUri(Controller, null, "SearchLeadsEmails", null), HttpMethod.Post, ApplicationName, Options, GetAuthTokenContainer(), filter);
        }

        /// <summary>
        /// Returns the emails of the given type from the filtered campaign recipient Lead(s).
        /// </summary>
        /// <param name="id">Value that identifies the list.</param>
        /// <param name="emailType">Email type value.</param>
        /// <returns>List of mail addresses.</returns>
        public async Task<JObject> GetLeadsEmailsByListId(Int64 id, EMailNormalizeType emailType)
        {
            // The email type is sent as an integer.
            return await HttpUtils.ExecuteRequest<JObject>(GetServiceUri(Controller, null, "GetLeadsEmails", null, $"id={id}&emailType={(int)emailType}"), HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer());
        }

        /// <summary>
        /// Returns main email of the given type from the filtered campaign recipient Lead(s).
        /// </summary>
        /// <param name="id">Value that identifies the list.</param>
        /// <param name="emailType">Email type value.</param>
        /// <returns>Mail address.</returns>
        public async Task<JObject> GetLeadsEmailByListId(Int64 id, EMailNormalizeType emailType)
        {
            // This is the singular action, returning the main address of each recipient.
            return await HttpUtils.ExecuteRequest<JObject>(GetServiceUri(Controller, null, "GetLeadsEmail", null, $"id={id}&emailType={(int)emailType}"), HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer());
        }

        /// <summary>
        /// Returns the emails of the given type given by one Lead.
        /// </summary>
        /// <param name="id">Value that identifies the list.</param>
        /// <param name="emailType">Email type value.</param>
        /// <param name="boId">Value that identifies the business object.</param>
        /// <returns>List of mail addresses.</returns>
        public async Task<JObject> GetLeadEmailsByListId(Int64 id, EMailNormalizeType emailType, long boId)
        {
            // The boId picks out one lead within the list.
            return await HttpUtils.ExecuteRequest<JObject>(GetServiceUri(Controller, null, "GetLeadEmails", null, $"id={id}&emailType={(int)emailType}&boId={boId}"), HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer());
        }

        /// <summary>
        /// Returns main email of the given type given by the selected Lead.
        /// </summary>
        /// <param name="id">Value that identifies the list.</param>
        /// <param name="emailType">Email type value.</param>
        /// <param name="boId">Value that identifies the business object.</param>
        /// <returns>Mail address.</returns>
        public async Task<JObject> GetLeadEmailByListId(Int64 id, EMailNormalizeType emailType, long boId)
        {
            // This returns the main e-mail of one lead.
            return await HttpUtils.ExecuteRequest<JObject>(GetServiceUri(Controller, null, "GetLeadEmail", null, $"id={id}&emailType={(int)emailType}&boId={boId}"), HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer());
        }

        /// <summary>
        /// Creates a new proxy instance.
        /// </summary>
        /// <param name="clientAuthentication">An instance which implements the WebApiClient authentication information to use with the proxy methods.</param>
        public WebApiClientListsProxy(IWebApiClientAuthentication clientAuthentication) : base(clientAuthentication)
        {
        }

        /// <summary>
        /// Gets the name of the controller to query.
        /// </summary>
        public override string Controller
        {
            // The controller name is singular: List.
            get { return "List"; }
        }
    }
}
