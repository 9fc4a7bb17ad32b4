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
    /// Defines a proxy for accessing to the webapi client methods of business object 'Company'.
    /// </summary>
    public class WebApiClientCompaniesProxy : WebApiClientBusinessObjectProxy, IWebApiClientCompaniesProxy
    {
        /// <summary>
        /// Returns the business object ids of business object 'Company' filtered by vatId.
        /// </summary>
        /// <param name="vat">Vat number</param>
        /// <returns>Ids of filtered business objects.</returns>
        public async Task<Int64[]> FindIdsByVat(string vat, int skip = 0, int top = 100)
        {
            // Each single quote in the value is doubled before it goes inside the quoted filter
            // literal, so a VAT number such as O'1 becomes 'O''1' and cannot end the literal
            // early. A null value leaves the quotes empty, giving vatId eq ''. Results come newest
            // id first; skip and top page through them, 100 per call by default.
            return await HttpUtils.ExecuteRequest<Int64[]>(GetServiceUri(Controller, null, "SearchIds", null, $"$filter=vatId eq '{EscapeODataLiteral(vat)}'&$orderby=id desc&$top={top}&$skip={skip}"), HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer());
        }

        /// <summary>
        /// Filters business objects by property 'code' and returns the filtered ids.
        /// </summary>
        /// <param name="code">Code</param>
        /// <returns>Ids of filtered business objects.</returns>
        public async Task<Int64[]> FindIdsByCode(string code, int skip = 0, int top = 100)
        {
            // Quotes are doubled as in FindIdsByVat. The descending id order keeps paging with
            // skip stable: with top 100, skip 100 asks for the second hundred ids.
            return await HttpUtils.ExecuteRequest<Int64[]>(GetServiceUri(Controller, null, "SearchIds", null, $"$filter=code eq '{EscapeODataLiteral(code)}'&$orderby=id desc&$top={top}&$skip={skip}"), HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer());
        }

        /// <summary>
        /// Filters business objects by property 'emails' and returns the filtered ids.
        /// </summary>
        /// <param name="email">Email</param>
        /// <returns>Ids of filtered business objects.</returns>
        public async Task<Int64[]> FindIdsByEmail(string email, int skip = 0, int top = 100)
        {
            // The filter compares against the 'emails' property with eq. A null e-mail yields
            // emails eq '', not an omitted filter.
            return await HttpUtils.ExecuteRequest<Int64[]>(GetServiceUri(Controller, null, "SearchIds", null, $"$filter=emails eq '{EscapeODataLiteral(email)}'&$orderby=id desc&$top={top}&$skip={skip}"), HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer());
        }

        /// <summary>
        /// Filters business objects by property 'phones' and returns the filtered ids.
        /// </summary>
        /// <param name="phone">Phone</param>
        /// <returns>Ids of filtered business objects.</returns>
        public async Task<Int64[]> FindIdsByPhone(string phone, int skip = 0, int top = 100)
        {
            // Phone values have single quotes doubled and are then escaped for the query string.
            return await HttpUtils.ExecuteRequest<Int64[]>(GetServiceUri(Controller, null, "SearchIds", null, $"$filter=phones eq '{EscapeODataLiteral(phone)}'&$orderby=id desc&$top={top}&$skip={skip}"), HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer());
        }

        /// <summary>
        /// Creates a new proxy instance.
        /// </summary>
        /// <param name="clientAuthentication">An instance which implements the WebApiClient authentication information to use with the proxy methods.</param>
        public WebApiClientCompaniesProxy(IWebApiClientAuthentication clientAuthentication) : base(clientAuthentication)
        {
        }

        /// <summary>
        /// Gets the name of the controller to query.
        /// </summary>
        public override string Controller
        {
            // This name is the first path segment of every request built by this proxy.
            get { return "Companies"; }
        }
    }
}
