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
    /// Defines a proxy for accessing to the webapi client methods of business object 'PrivacyType'.
    /// </summary>
    public class WebApiClientPrivacyTypesProxy : WebApiClientBusinessObjectProxy, IWebApiClientPrivacyTypesProxy
    {
        /// <summary>
        /// Filters business objects by property 'code' and returns the filtered ids.
        /// </summary>
        /// <param name="code">Code</param>
        /// <returns>Ids of filtered business objects.</returns>
        public async Task<Int64[]> FindIdsByCode(string code, int skip = 0, int top = 100)
        {
            // Single quotes are doubled inside the literal, and a null code filters on ''. Ids
            // come newest first, 100 per page by default.
            return await HttpUtils.ExecuteRequest<Int64[]>(GetServiceUri(Controller, null, "SearchIds", null, $"$filter=code eq '{EscapeODataLiteral(code)}'&$orderby=id desc&$top={top}&$skip={skip}"), HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer());
        }


        /// <summary>
        /// Creates a new proxy instance.
        /// </summary>
        /// <param name="clientAuthentication">An instance which implements the WebApiClient authentication information to use with the proxy methods.</param>
        public WebApiClientPrivacyTypesProxy(IWebApiClientAuthentication clientAuthentication) : base(clientAuthentication)
        {
        }

        /// <summary>
        /// Gets the name of the controller to query.
        /// </summary>
        public override string Controller
        {
            // The controller name does not follow the class name: requests go to
            // PrivacyTypeManagement.
            get { return "PrivacyTypeManagement"; }
        }
    }
}
