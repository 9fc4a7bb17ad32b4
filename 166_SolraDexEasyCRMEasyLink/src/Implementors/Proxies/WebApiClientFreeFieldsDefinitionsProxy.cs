using Newtonsoft.Json.Linq;
using System.Threading.Tasks;
using SolraDex.EasyCRM.EasyLink.Utils;
using System.Net.Http;
using SolraDex.EasyCRM.EasyLink.Contracts;
using SolraDex.EasyCRM.EasyLink.Contracts.Proxies;
using SolraDex.EasyCRM.EasyLink.DataModels;

namespace SolraDex.EasyCRM.EasyLink.Implementors.Proxies
{
    /// <summary>
    /// Defines a proxy for accessing to the webapi client method of free fields definitions.
    /// </summary>
    public class WebApiClientFreeFieldsDefinitionsProxy : WebApiClientAuthenticatedProxy, IWebApiClientFreeFieldsDefinitionsProxy
    {
        /// <summary>
        /// Gets the definition for the given identifier.
        /// </summary>
        /// <param name="id">Value that identifies the free field definition.</param>
        /// <returns>A JSON object that represents the definition.</returns>
        public async Task<JObject> Get(long id)
        {
            // Looks up a single definition by its id, which forms the path segment.
            return await HttpUtils.ExecuteRequest<JObject>(GetServiceUri(Controller, null, "Get", id.ToString(), null), HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer());
        }

        /// <summary>
        /// Gets the definitions for the given business object type name.
        /// </summary>
        /// <param name="businessObjectTypeName">Name of the business object type.</param>
        /// <returns>An array that contains the JSON object for each definition found.</returns>
        public async Task<JArray> Get(string businessObjectTypeName)
        {
            // The type name is appended without escaping, so characters such as & or = in it
            // change the query string.
            return await HttpUtils.ExecuteRequest<JArray>(GetServiceUri(Controller, null, "GetDefinitionsByBoTypeName", null, "boTypeName=" + businessObjectTypeName), HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer());
        }

        /// <summary>
        /// Gets the definition for the given names of a business object.
        /// </summary>
        /// <param name="bot">An instance of BusinessObjectType enum that identifies the business object entity to retrieve.</param>
        /// <returns>An array that contains the JSON object for each definition found.</returns>
        public async Task<JArray> Get(BusinessObjectType bot)
        {
            // The enum is sent as its integer value, so renumbering BusinessObjectType changes
            // which definitions come back.
            return await HttpUtils.ExecuteRequest<JArray>(GetServiceUri(Controller, null, "GetDefinitionsByBoType", null, $"bot={(int)bot}"), HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer());
        }

        /// <summary>
        /// Creates a new definition.
        /// </summary>
        /// <param name="definition">A JSON object that represents the definition to create.</param>
        /// <returns>The unique identifier of the definition.</returns>
        public async Task<long> Create(JObject definition)
        {
            // Create and Update post to the same CreateOrUpdate action; only this overload reads a
            // new id from the response.
            return await HttpUtils.ExecuteRequest<long>(GetServiceUri(Controller, null, "CreateOrUpdate", null), HttpMethod.Post, ApplicationName, Options, GetAuthTokenContainer(), definition);
        }

        /// <summary>
        /// Updates a definition.
        /// </summary>
        /// <param name="definition">A JSON object that represents the definition to update.</param>
        /// <returns>Status of the requested operation.</returns>
        public async Task Update(JObject definition)
        {
            // This uses the same action as Create, and the response body is not read.
            await HttpUtils.ExecuteRequest(GetServiceUri(Controller, null, "CreateOrUpdate", null), HttpMethod.Post, ApplicationName, Options, GetAuthTokenContainer(), definition);
        }

        /// <summary>
        /// Deletes a definition.
        /// </summary>
        /// <param name="id">Value that identifies the definition to delete.</param>
        /// <returns>Status of the requested operation.</returns>
        public async Task Delete(long id)
        {
            // The delete is sent as a GET to the Delete action, with the id as the path segment.
            await HttpUtils.ExecuteRequest(GetServiceUri(Controller, null, "Delete", id.ToString(), null), HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer());
        }

        /// <summary>
        /// Creates a new proxy instance.
        /// </summary>
        /// <param name="clientAuthentication">An instance which implements the WebApiClient authentication information to use with the proxy methods.</param>
        public WebApiClientFreeFieldsDefinitionsProxy(IWebApiClientAuthentication clientAuthentication) : base(clientAuthentication)
        {
        }

        /// <summary>
        /// Gets the name of the controller to query.
        /// </summary>
        protected string Controller
        {
            // This property is not an override, because the base here is the authenticated proxy
            // rather than the business object proxy.
            get { return "FreeFieldItem"; }
        }
    }
}
