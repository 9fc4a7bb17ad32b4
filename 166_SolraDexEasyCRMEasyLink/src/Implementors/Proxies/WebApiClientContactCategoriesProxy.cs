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
    /// Defines a proxy for accessing to the webapi client methods of business object 'ContactCategory'.
    /// </summary>
    public class WebApiClientContactCategoriesProxy : WebApiClientBusinessObjectProxy, IWebApiClientContactCategoriesProxy
    {
        /// <summary>
        /// Filters business objects by property 'description' and returns the filtered ids.
        /// </summary>
        /// <param name="description">Description</param>
        /// <returns>Ids of filtered business objects.</returns>
        public async Task<Int64[]> FindIdsByDescription(string description, int skip = 0, int top = 100)
        {
            // Doubling single quotes keeps a description like Buyer's list inside its literal:
            // 'Buyer''s list'. A null description filters on an empty string. Ids come newest
            // first and are paged by skip and top, 100 by default.
            return await HttpUtils.ExecuteRequest<Int64[]>(GetServiceUri(Controller, null, "SearchIds", null, $"$filter=description eq '{EscapeODataLiteral(description)}'&$orderby=id desc&$top={top}&$skip={skip}"), HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer());
        }

        /// <summary>
        /// Creates a new proxy instance.
        /// </summary>
        /// <param name="clientAuthentication">An instance which implements the WebApiClient authentication information to use with the proxy methods.</param>
        public WebApiClientContactCategoriesProxy(IWebApiClientAuthentication clientAuthentication) : base(clientAuthentication)
        {
        }

        /// <summary>
        /// Gets the name of the controller to query.
        /// </summary>
        public override string Controller
        {
            // The controller name differs from the class name, so requests go to
            // ContactsCategories.
            get { return "ContactsCategories"; }
        }
    }
}
