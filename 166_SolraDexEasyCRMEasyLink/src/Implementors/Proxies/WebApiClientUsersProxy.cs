/*
 * Users proxy: each method builds a URI and sends it through HttpUtils.ExecuteRequest as a GET,
 * with the application name, the options and the current token container. Every call targets the
 * Accounts controller except GetMe, which uses Auth. The reads return a JSON object, a JSON array
 * or an id array. The three mapping calls use the untyped ExecuteRequest overload and return
 * nothing.
 */
using Newtonsoft.Json.Linq;
using System.Net.Http;
using System.Threading.Tasks;
using SolraDex.EasyCRM.EasyLink.Contracts;
using SolraDex.EasyCRM.EasyLink.Contracts.Proxies;
using SolraDex.EasyCRM.EasyLink.Utils;

namespace SolraDex.EasyCRM.EasyLink.Implementors.Proxies 
{
    public class WebApiClientUsersProxy : 
        WebApiClientAuthenticatedProxy, 
        IWebApiClientUsersProxy
    {
        /// <summary>
        /// Declared here rather than overridden, because this proxy derives only from the
        /// authenticated base.
        /// </summary>
        protected string Controller
        {
            get { return "Accounts"; }
        }

        public async Task<JArray> GetAllUsers(int skip = 0, int top = 100, params string[] fields)
        {
            // The filter id gt 0 takes every user with a positive id. With the defaults, the query
            // is $filter=id gt 0&$orderby=id desc&$top=100&$skip=0, followed by whatever
            // fields.ToODataSelect(true) returns for the requested fields.
            return await HttpUtils.ExecuteRequest<JArray>(
                GetServiceUri(Controller, action: "Search",
                    query: string.Format("$filter=id gt 0&$orderby=id desc&$top={0}&$skip={1}{2}", top, skip, fields.ToODataSelect(true))),
                HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer());
        }
        
        public async Task<long[]> GetAllUserIds(int skip = 0, int top = 100)
        {
            // Same filter, order and paging as GetAllUsers but with no field selection, so only
            // ids come back.
            return await HttpUtils.ExecuteRequest<long[]>(
                GetServiceUri(Controller, action:"SearchIds",
                    query: string.Format("$filter=id gt 0&$orderby=id desc&$top={0}&$skip={1}", top, skip)),
                HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer());
        }

        public async Task<JObject> GetUser(string crmUsername)
        {
            // The CRM username is passed through EscapeQueryValue before it is appended as the
            // username query value.
            return await HttpUtils.ExecuteRequest<JObject>(
                GetServiceUri(Controller, action: "GetByUsername", query: "username=" + EscapeQueryValue(crmUsername)),
                HttpMethod.Get, ApplicationName, Options,
                GetAuthTokenContainer());
        }

        public async Task<JObject> GetUser(long id)
        {
            // The id goes in through the id argument of GetServiceUri, not the query string.
            return await HttpUtils.ExecuteRequest<JObject>(
                GetServiceUri(Controller, action: "Get", id: id.ToString()),
                HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer());
        }

        public async Task<JObject> GetMappedUser(string clientUsername)
        {
            // The client-side name is sent as externalUsername.
            return await HttpUtils.ExecuteRequest<JObject>(
                GetServiceUri(Controller, action: "GetMappedExternalUser", query: "externalUsername=" + EscapeQueryValue(clientUsername)),
                HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer());
        }

        public async Task MapUser(string clientUsername, string crmUsername)
        {
            // The client name goes in as externalUsername and the CRM name as internalUsername;
            // each is escaped on its own before the two are joined with &.
            await HttpUtils.ExecuteRequest(
                GetServiceUri(Controller, action: "MapExternalUser",
                    query: "externalUsername=" + EscapeQueryValue(clientUsername) + "&internalUsername=" + EscapeQueryValue(crmUsername)),
                HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer());
        }

        public async Task UnmapUser(string clientUsername, string crmUsername)
        {
            await HttpUtils.ExecuteRequest(
                GetServiceUri(Controller, action: "UnmapExternalUser",
                    query: "externalUsername=" + EscapeQueryValue(clientUsername) + "&internalUsername=" + EscapeQueryValue(crmUsername)),
                HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer());
        }

        public async Task ResetUsersMappings(string crmUsername)
        {
            // Sends only internalUsername; no client-side name is involved.
            await HttpUtils.ExecuteRequest(
                GetServiceUri(Controller, action: "ResetExternalUsersMappings",
                    query: "internalUsername=" + EscapeQueryValue(crmUsername)),
                HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer());
        }

        public async Task<JObject> GetMe()
        {
            // Uses the Me action of the Auth controller instead of Accounts, with the same token
            // container as the other calls.
            return await HttpUtils.ExecuteRequest<JObject>(
                GetServiceUri("Auth", action: "Me"),
                HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer());
        }

        /// <summary>
        /// ApplicationName, Options and GetAuthTokenContainer, used above, are inherited from the
        /// base that receives this authentication object.
        /// </summary>
        public WebApiClientUsersProxy(IWebApiClientAuthentication clientAuthentication)
            :
            base(clientAuthentication)
        {
        }
    }
}
