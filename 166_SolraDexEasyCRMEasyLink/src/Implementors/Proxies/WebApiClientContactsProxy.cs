using System;
using System.Net.Http;
using Newtonsoft.Json.Linq;
using System.Threading.Tasks;
using SolraDex.EasyCRM.EasyLink.Utils;
using SolraDex.EasyCRM.EasyLink.DataModels;
using SolraDex.EasyCRM.EasyLink.Contracts.Proxies;
using SolraDex.EasyCRM.EasyLink.Contracts;

namespace SolraDex.EasyCRM.EasyLink.Implementors.Proxies
{
    /// <summary>
    /// Defines a proxy for accessing to the webapi client methods of business object 'Contact'.
    /// </summary>
    public class WebApiClientContactsProxy : WebApiClientBusinessObjectProxy, IWebApiClientContactsProxy
    {
        /// <summary>
        /// Filters business objects by property 'emails' and returns the filtered ids.
        /// </summary>
        /// <param name="email">Email</param>
        /// <returns>Ids of filtered business objects.</returns>
        public async Task<Int64[]> FindIdsByEmail(string email, int skip = 0, int top = 100)
        {
            // Single quotes are doubled so the e-mail stays one filter literal. A null e-mail
            // filters on ''. Paging uses skip and top over ids in descending order.
            return await HttpUtils.ExecuteRequest<Int64[]>(GetServiceUri(Controller, null, "SearchIds", null, $"$filter=emails eq '{EscapeODataLiteral(email)}'&$orderby=id desc&$top={top}&$skip={skip}"), HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer());
        }

        /// <summary>
        /// Filters business objects by property 'code' and returns the filtered ids.
        /// </summary>
        /// <param name="code">Code</param>
        /// <returns>Ids of filtered business objects.</returns>
        public async Task<Int64[]> FindIdsByCode(string code, int skip = 0, int top = 100)
        {
            // A null code filters on an empty string, not on no code at all.
            return await HttpUtils.ExecuteRequest<Int64[]>(GetServiceUri(Controller, null, "SearchIds", null, $"$filter=code eq '{EscapeODataLiteral(code)}'&$orderby=id desc&$top={top}&$skip={skip}"), HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer());
        }

        /// <summary>
        /// Filters business objects by properties 'name' and 'surname' and returns the filtered ids.
        /// </summary>
        /// <param name="name">Name</param>
        /// <param name="surname">Surname</param>
        /// <returns>Ids of filtered business objects.</returns>
        public async Task<Int64[]> FindIdsByNameAndSurname(string name, string surname, int skip = 0, int top = 100)
        {
            // Both parts must match, joined by 'and'. Each value has its quotes doubled on its
            // own, so O'Neil becomes 'O''Neil'. A null name or surname makes that part compare
            // with ''.
            return await HttpUtils.ExecuteRequest<Int64[]>(GetServiceUri(Controller, null, "SearchIds", null, $"$filter=name eq '{EscapeODataLiteral(name)}' and surname eq '{EscapeODataLiteral(surname)}'&$orderby=id desc&$top={top}&$skip={skip}"), HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer());
        }

        /// <summary>
        /// Creates a new proxy instance.
        /// </summary>
        /// <param name="clientAuthentication">An instance which implements the WebApiClient authentication information to use with the proxy methods.</param>
        public WebApiClientContactsProxy(IWebApiClientAuthentication clientAuthentication) : base(clientAuthentication)
        {
        }

        /// <summary>
        /// Gets the name of the controller to query.
        /// </summary>
        public override string Controller
        {
            // This name is the first path segment of every request built by this proxy.
            get { return "Contacts"; }
        }
    }
}
