/*
 * Wraps a per-controller REST service in typed async calls. Each public method builds a service
 * URI from the connection's web service address and API version, plus a controller name, an
 * optional action, id and query string. It then passes that URI to HttpUtils.ExecuteRequest with
 * the application name, the proxy's Options and an auth token container fetched for that request.
 * WebApiClientAuthenticatedProxy holds the shared IWebApiClientAuthentication and the options.
 * WebApiClientBusinessObjectProxy adds generic search, CRUD and external-reference mapping calls
 * keyed by the abstract Controller. The concrete classes supply a controller name and OData
 * equality searches on one field.
 */
using System;
using System.Net.Http;
using System.Threading.Tasks;
using Newtonsoft.Json.Linq;
using SolraDex.EasyCRM.EasyLink.Contracts;
using SolraDex.EasyCRM.EasyLink.Contracts.Proxies;
using SolraDex.EasyCRM.EasyLink.DataModels;
using SolraDex.EasyCRM.EasyLink.Utils;
using SolraDex.EasyCRM.EasyLink.DataModels.Authentication;

namespace SolraDex.EasyCRM.EasyLink.Implementors.Proxies
{
    /// <summary>
    /// Implements methods to access aspects common to all business object classes.
    /// </summary>
    public abstract class WebApiClientBusinessObjectProxy : WebApiClientAuthenticatedProxy, IWebApiClientBusinessObjectProxy
    {
        /// <summary>
        /// Business Object X Controller name.
        /// </summary>
        public abstract string Controller { get; }

        /// <summary>
        /// Hands the authentication object to the base constructor, which throws
        /// ArgumentNullException for null, so every business object proxy is bound to a connection
        /// from construction onward.
        /// </summary>
        protected WebApiClientBusinessObjectProxy(IWebApiClientAuthentication clientAuthentication) : base(clientAuthentication) { }

        #region bo general
        /// <summary>
        /// Pages through ids of items whose lastModifiedDate is at or after from, because the
        /// filter uses ge, not gt. Results are newest first; skip counts items, not pages, so with
        /// top=100 the third page is skip=200.
        /// </summary>
        public async Task<long[]> GetAllIdsModifiedSince(DateTime from, int skip = 0, int top = 100)
        {
            // The ToOData extension produces the date text that is dropped unquoted into the
            // $filter expression below.
            string fromOData = from.ToOData();

            // With defaults the query reads $filter=lastModifiedDate ge
            // <date>&$orderby=lastModifiedDate desc&$top=100&$skip=0. The controller's SearchIds
            // action receives it as the URI's query part.
            string qs = $"$filter=lastModifiedDate ge {fromOData}&$orderby=lastModifiedDate desc&$top={top}&$skip={skip}";

            // No level-of-detail or id segment is used; the response body is deserialized as an
            // array of ids.
            return await HttpUtils.ExecuteRequest<long[]>(this.GetServiceUri(Controller, null, "SearchIds", null, qs), HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer(), null);
        }
        /// <summary>
        /// Same filter, order and paging as GetAllIdsModifiedSince, but it calls the Search action
        /// and returns the raw JSON items. Any field selection is appended directly after the $skip
        /// value, so whatever separator is needed has to come from ToODataSelect.
        /// </summary>
        public async Task<JArray> GetAllItemsModifiedSince(DateTime from, int skip = 0, int top = 100, params string[] fields)
        {
            string fromOData = from.ToOData();

            string qs = $"$filter=lastModifiedDate ge {fromOData}&$orderby=lastModifiedDate desc&$top={top}&$skip={skip}{fields.ToODataSelect(true)}";

            return await HttpUtils.ExecuteRequest<JArray>(this.GetServiceUri(Controller, null, "Search", null, qs), HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer(), null);
        }

        /// <summary>
        /// The id goes into the URI's id segment under the Get action, and the single item comes
        /// back as a JObject.
        /// </summary>
        public async Task<JObject> Get(long itemId)
        {
            return await HttpUtils.ExecuteRequest<JObject>(this.GetServiceUri(Controller, null, "Get", itemId.ToString(), null), HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer(), null);
        }

        /// <summary>
        /// Posts the item JSON to the bare controller URI, with no action, id or query, and reads
        /// the response as a long.
        /// </summary>
        public async Task<long> Create(JObject item)
        {
            return await HttpUtils.ExecuteRequest<long>(this.GetServiceUri(Controller, null), HttpMethod.Post, ApplicationName, Options, GetAuthTokenContainer(), item);
        }
        /// <summary>
        /// Uses PUT on the same bare controller URI as Create. No id is placed in the URI, so the
        /// item JSON itself must carry whatever identifies the record being updated.
        /// </summary>
        public async Task<long> Update(JObject item)
        {
            return await HttpUtils.ExecuteRequest<long>(this.GetServiceUri(Controller, null), HttpMethod.Put, ApplicationName, Options, GetAuthTokenContainer(), item);
        }

        /// <summary>
        /// Sends DELETE to the controller with the id segment and a mode parameter holding the
        /// enum's underlying integer rather than its name. The default Unspecified is sent like any
        /// other value.
        /// </summary>
        public async Task<bool> Delete(long id, DeleteMode mode = DeleteMode.Unspecified)
        {
            return await HttpUtils.ExecuteRequest<bool>(this.GetServiceUri(Controller, null, null, id.ToString(), $"mode={((int)mode).ToString()}"), HttpMethod.Delete, ApplicationName, Options, GetAuthTokenContainer(), null);
        }

        #region helpers
        /// <summary>
        /// Fetches the DeleteMode values reported by the GetBoDeleteModes action for this
        /// controller. Callers can consult them before choosing a mode for Delete or
        /// DeleteByExternalReference.
        /// </summary>
        public async Task<DeleteMode[]> GetDeleteModes()
        {
            return await HttpUtils.ExecuteRequest<DeleteMode[]>(this.GetServiceUri(Controller, null, "GetBoDeleteModes", null, null), HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer(), null);
        }
        #endregion
        #endregion

        #region mapping ext

        #region ext ref general
        /// <summary>
        /// The external reference is percent-escaped through EscapeQueryValue, so null is sent as
        /// an empty value. The bool is written by string interpolation, giving True or False.
        /// </summary>
        public async Task<long[]> FindIdsByExternalReference(string externalReference, bool excludeDeletedItems = true)
        {
            return await HttpUtils.ExecuteRequest<long[]>(GetServiceUri(Controller, null, "SearchIdsByExternalReference", null, $"externalReference={EscapeQueryValue(externalReference)}&excludeDeletedItems={excludeDeletedItems}"), HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer(), null);
        }

        /// <summary>
        /// Same query parameters as FindIdsByExternalReference, but the GetByExternalReference
        /// action returns one item as a JObject instead of a list of ids.
        /// </summary>
        public async Task<JObject> GetItemByExternalReference(string externalReference, bool excludeDeletedItems = true)
        {
            return await HttpUtils.ExecuteRequest<JObject>(GetServiceUri(Controller, null, "GetByExternalReference", null, $"externalReference={EscapeQueryValue(externalReference)}&excludeDeletedItems={excludeDeletedItems}"), HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer(), null);
        }

        /// <summary>
        /// Combines the external-reference lookup parameters with a delete mode, sent as its
        /// integer value, in one DELETE request to the DeleteByExternalReference action.
        /// </summary>
        public async Task<bool> DeleteByExternalReference(string externalReference, bool excludeDeletedItems = true, DeleteMode mode = DeleteMode.Unspecified)
        {
            return await HttpUtils.ExecuteRequest<bool>(GetServiceUri(Controller, null, "DeleteByExternalReference", null, $"externalReference={EscapeQueryValue(externalReference)}&excludeDeletedItems={excludeDeletedItems}&mode={(int)mode}"), HttpMethod.Delete, ApplicationName, Options, GetAuthTokenContainer(), null);
        }

        #endregion

        #region ext reg full
        /// <summary>
        /// Unlike the query-string searches, paging and filters travel in a POST body built as an
        /// anonymous object. A null minimumLastModifiedDate leaves IncrementalSync null in that
        /// body.
        /// </summary>
        public async Task<long[]> GetMappedIds(DateTime? minimumLastModifiedDate = null, bool excludeDeletedItems = true, int skip = 0, int top = 100)
        {
            var req = new
            {
                Skip = skip,
                Top = top,
                ExcludeDeletedItems = excludeDeletedItems,
                IncrementalSync = minimumLastModifiedDate
            };

            return await HttpUtils.ExecuteRequest<long[]>(GetServiceUri(Controller, null, "GetIdsMappedByExternalReference"), HttpMethod.Post, ApplicationName, Options, GetAuthTokenContainer(), req);
        }

        /// <summary>
        /// Builds the same request body as GetMappedIds but calls the action for ids that are not
        /// mapped by external reference.
        /// </summary>
        public async Task<long[]> GetNotMappedIds(DateTime? minimumLastModifiedDate = null, bool excludeDeletedItems = true, int skip = 0, int top = 100)
        {
            var req = new
            {
                Skip = skip,
                Top = top,
                ExcludeDeletedItems = excludeDeletedItems,
                IncrementalSync = minimumLastModifiedDate
            };

            return await HttpUtils.ExecuteRequest<long[]>(GetServiceUri(Controller, null, "GetIdsNotMappedByExternalReference"), HttpMethod.Post, ApplicationName, Options, GetAuthTokenContainer(), req);
        }

        /// <summary>
        /// Fields is joined with commas into one string. Calling without field arguments passes an
        /// empty params array rather than null, so ToCsv still runs; only an explicit null makes
        /// Fields null.
        /// </summary>
        public async Task<JArray> GetMappedItems(DateTime? minimumLastModifiedDate = null, bool excludeDeletedItems = true, int skip = 0, int top = 100, params string[] fields)
        {
            var req = new
            {
                Skip = skip,
                Top = top,
                ExcludeDeletedItems = excludeDeletedItems,
                IncrementalSync = minimumLastModifiedDate,
                Fields = fields?.ToCsv(",", false, false).ToString()
            };

            return await HttpUtils.ExecuteRequest<JArray>(GetServiceUri(Controller, null, "GetItemsMappedByExternalReference"), HttpMethod.Post, ApplicationName, Options, GetAuthTokenContainer(), req);
        }

        /// <summary>
        /// Mirror of GetMappedItems that targets the not-mapped action, with the same body shape
        /// and the same handling of fields.
        /// </summary>
        public async Task<JArray> GetNotMappedItems(DateTime? minimumLastModifiedDate = null, bool excludeDeletedItems = true, int skip = 0, int top = 100, params string[] fields)
        {
            var req = new
            {
                Skip = skip,
                Top = top,
                ExcludeDeletedItems = excludeDeletedItems,
                IncrementalSync = minimumLastModifiedDate,
                Fields = fields?.ToCsv(",", false, false).ToString()
            };

            return await HttpUtils.ExecuteRequest<JArray>(GetServiceUri(Controller, null, "GetItemsNotMappedByExternalReference"), HttpMethod.Post, ApplicationName, Options, GetAuthTokenContainer(), req);
        }
        #endregion

        #region map unmap
        /// <summary>
        /// Links the escaped external reference clientId to the internal crmId through a GET
        /// request. It uses the non-generic ExecuteRequest, so no response value is returned to the
        /// caller.
        /// </summary>
        public async Task Map(string clientId, long crmId)
        {
            await HttpUtils.ExecuteRequest(GetServiceUri(Controller, null, "MapByExternalReference", null, $"externalReference={EscapeQueryValue(clientId)}&internalItemId={crmId}"), HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer(), null);
        }

        /// <summary>
        /// Counterpart of Map, sending the same two query parameters to the
        /// UnmapByExternalReference action.
        /// </summary>
        public async Task Unmap(string clientId, long crmId)
        {
            await HttpUtils.ExecuteRequest(GetServiceUri(Controller, null, "UnmapByExternalReference", null, $"externalReference={EscapeQueryValue(clientId)}&internalItemId={crmId}"), HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer(), null);
        }
        #endregion

        #endregion
    }

    /// <summary>
    /// Implements methods to access the authenticated proxy services.
    /// </summary>
    public abstract class WebApiClientAuthenticatedProxy : IWebApiClientAuthenticatedProxy
    {
        #region fields & props
        /// <summary>
        /// The <see cref="WebApiClient"/> instance that exposes this instance.
        /// </summary>
        protected IWebApiClientAuthentication ClientAuthentication { get; }
        #endregion

        #region construction
        /// <summary>
        /// Constructor method.
        /// </summary>
        /// <param name="clientAuthentication"></param>
        protected WebApiClientAuthenticatedProxy(IWebApiClientAuthentication clientAuthentication)
        {
            // Rejecting null here lets every helper below dereference ClientAuthentication without
            // further checks.
            this.ClientAuthentication = clientAuthentication ?? throw new ArgumentNullException(nameof(clientAuthentication));
        }
        #endregion

        #region helpers for derived classes
        /// <summary>
        /// Address and API version are read from ClientAuthentication on every call rather than
        /// cached, and the URI layout itself is left to WebApiUtils.GetServiceUri.
        /// </summary>
        internal Uri GetServiceUri(string controllerName, string levelOfDetail = null,
            string action = null, string id = null, string query = null)
        {
            return WebApiUtils.GetServiceUri(this.ClientAuthentication.WebServiceAddress, this.ClientAuthentication.WebApiVersion, controllerName, levelOfDetail, action, id, query);
        }

        /// <summary>
        /// Escapes a value to be placed in a query string.
        /// </summary>
        protected static string EscapeQueryValue(string value)
            => Uri.EscapeDataString(value ?? string.Empty);

        /// <summary>
        /// Escapes a value to be placed as an OData string literal in a query string.
        /// </summary>
        protected static string EscapeODataLiteral(string value)
            => EscapeQueryValue(value?.Replace("'", "''"));
        #endregion

        #region dynamic props
        /// <summary>
        /// Reads the application name from the connection on each access, so requests carry the
        /// connection's current value.
        /// </summary>
        protected string ApplicationName => ClientAuthentication.ApplicationName;

        /// <summary>
        /// Gets an authentication token container to use when making the request.
        /// </summary>
        /// <returns></returns>
        protected IAuthTokenContainer GetAuthTokenContainer()
            => ClientAuthentication.GetAuthTokenContainer();
        #endregion

        #region options
        /// <summary>
        /// Each proxy instance starts with its own default WebApiClientOptions object.
        /// </summary>
        private IWebApiClientOptions _options = new WebApiClientOptions();
        /// <inheritdoc/>
        public IWebApiClientOptions Options
        {
            // Returns whatever instance was last assigned, so changes made through the returned
            // object affect later requests from this proxy.
            get => this._options;
            // Null is refused, so the Options passed to every request is never null.
            set => this._options = value ?? throw new ArgumentNullException("Options", "Cannot set a null options descriptor");
        }
        #endregion
    }

    /// <summary>
    /// Implements methods for the operation of zones.
    /// </summary>
    public class WebApiClientZoneProxy : WebApiClientBusinessObjectProxy, IWebApiClientZoneProxy
    {
        /// <summary>
        /// Constructor method.
        /// </summary>
        /// <param name="clientAuthentication"></param>
        internal WebApiClientZoneProxy(IWebApiClientAuthentication clientAuthentication) : base(clientAuthentication) { }

        /// <inheritdoc/>
        public override string Controller => "Zones";

        /// <inheritdoc/>
        public async Task<long[]> FindIdsByCode(string code, int skip = 0, int top = 100)
        {
            // The code is quote-doubled by EscapeODataLiteral before percent-escaping, so O'Hara
            // becomes O''Hara inside the single-quoted literal. Matches are ordered by id
            // descending.
            return await HttpUtils.ExecuteRequest<long[]>(this.GetServiceUri(Controller, null,
                "SearchIds", null, $"$filter=code eq '{EscapeODataLiteral(code)}'&$orderby=id desc&$top={top}&$skip={skip}"),
                HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer(), null);
        }

        /// <inheritdoc/>
        public async Task<long[]> FindIdsByDescription(string description, int skip = 0, int top = 100)
        {
            // Exact-equality match on description, with the same literal escaping, ordering and
            // paging as FindIdsByCode.
            return await HttpUtils.ExecuteRequest<long[]>(this.GetServiceUri(Controller, null,
                "SearchIds", null, $"$filter=description eq '{EscapeODataLiteral(description)}'&$orderby=id desc&$top={top}&$skip={skip}"),
                HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer(), null);
        }

        /// <inheritdoc/>
        public async Task<long[]> FindIdsByParentId(long parentZoneId, int skip = 0, int top = 100)
        {
            // The parent id is numeric, so it is written into the filter unquoted and needs no
            // escaping.
            return await HttpUtils.ExecuteRequest<long[]>(this.GetServiceUri(Controller, null,
                "SearchIds", null, $"$filter=parentZone eq {parentZoneId}&$orderby=id desc&$top={top}&$skip={skip}"),
                HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer(), null);
        }

    }

    /// <summary>
    /// Implements methods for the operation of anagraphic/company types.
    /// </summary>
    public class WebApiClientAnagraphicCompanyTypesProxy : WebApiClientBusinessObjectProxy, IWebApiClientAnagraphicCompanyTypesProxy
    {
        /// <inheritdoc/>
        public async Task<long[]> FindIdsByDescription(string description, int skip = 0, int top = 100)
        {
            // Exact description match against this proxy's Controller, with the same escaping,
            // id-descending order and paging as the zone lookups.
            return await HttpUtils.ExecuteRequest<long[]>(this.GetServiceUri(Controller, null,
                "SearchIds", null, $"$filter=description eq '{EscapeODataLiteral(description)}'&$orderby=id desc&$top={top}&$skip={skip}"),
                HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer(), null);
        }

        /// <summary>
        /// Public, unlike the zone proxy's internal constructor, so this proxy can be created
        /// outside the assembly with any authentication object.
        /// </summary>
        public WebApiClientAnagraphicCompanyTypesProxy(IWebApiClientAuthentication clientAuthentication) : base(clientAuthentication) { }

        /// <inheritdoc/>
        public override string Controller => "AnagraphicCompaniesTypes";
    }

    /// <summary>
    /// Implements methods for the operation of anagraphic/industries.
    /// </summary>
    public class WebApiClientAnagraphicIndustriesProxy : WebApiClientBusinessObjectProxy, IWebApiClientAnagraphicIndustriesProxy
    {
        /// <inheritdoc/>
        public async Task<long[]> FindIdsByDescription(string description, int skip = 0, int top = 100)
        {
            // Same description search, sent to the AnagraphicIndustries controller.
            return await HttpUtils.ExecuteRequest<long[]>(this.GetServiceUri(Controller, null,
                "SearchIds", null, $"$filter=description eq '{EscapeODataLiteral(description)}'&$orderby=id desc&$top={top}&$skip={skip}"),
                HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer(), null);
        }

        /// <summary>
        /// Only passes the authentication to the base; the Controller override supplies everything
        /// else the inherited calls need.
        /// </summary>
        public WebApiClientAnagraphicIndustriesProxy(IWebApiClientAuthentication clientAuthentication) : base(clientAuthentication) { }

        /// <inheritdoc/>
        public override string Controller => "AnagraphicIndustries";
    }

    /// <summary>
    /// Implements methods for the operation of anagraphic/interests.
    /// </summary>
    public class WebApiClientAnagraphicInterestsProxy : WebApiClientBusinessObjectProxy, IWebApiClientAnagraphicInterestsProxy
    {
        /// <inheritdoc/>
        public async Task<long[]> FindIdsByDescription(string description, int skip = 0, int top = 100)
        {
            // Same description search pattern; a null description is sent as an empty literal,
            // because both escaping helpers map null to an empty string.
            return await HttpUtils.ExecuteRequest<long[]>(this.GetServiceUri(Controller, null,
                "SearchIds", null, $"$filter=description eq '{EscapeODataLiteral(description)}'&$orderby=id desc&$top={top}&$skip={skip}"),
                HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer(), null);
        }

        /// <summary>
        /// Public constructor that only forwards to the base.
        /// </summary>
        public WebApiClientAnagraphicInterestsProxy(IWebApiClientAuthentication clientAuthentication) : base(clientAuthentication) { }

        /// <inheritdoc/>
        public override string Controller => "AnagraphicInterests";
    }

    /// <summary>
    /// Implements methods for the operation of anagraphic/priorities.
    /// </summary>
    public class WebApiClientAnagraphicPrioritiesProxy : WebApiClientBusinessObjectProxy, IWebApiClientAnagraphicPrioritiesProxy
    {
        /// <inheritdoc/>
        public async Task<long[]> FindIdsByDescription(string description, int skip = 0, int top = 100)
        {
            // Same description search, sent to the AnagraphicPriorities controller.
            return await HttpUtils.ExecuteRequest<long[]>(this.GetServiceUri(Controller, null,
                "SearchIds", null, $"$filter=description eq '{EscapeODataLiteral(description)}'&$orderby=id desc&$top={top}&$skip={skip}"),
                HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer(), null);
        }

        /// <summary>
        /// Public constructor that only forwards to the base.
        /// </summary>
        public WebApiClientAnagraphicPrioritiesProxy(IWebApiClientAuthentication clientAuthentication) : base(clientAuthentication) { }

        /// <inheritdoc/>
        public override string Controller => "AnagraphicPriorities";
    }

    /// <summary>
    /// Implements methods for the operation of anagraphic/ratings.
    /// </summary>
    public class WebApiClientAnagraphicRatingsProxy : WebApiClientBusinessObjectProxy, IWebApiClientAnagraphicRatingsProxy
    {
        /// <inheritdoc/>
        public async Task<long[]> FindIdsByDescription(string description, int skip = 0, int top = 100)
        {
            // Same description search, sent to the AnagraphicRatings controller.
            return await HttpUtils.ExecuteRequest<long[]>(this.GetServiceUri(Controller, null,
                "SearchIds", null, $"$filter=description eq '{EscapeODataLiteral(description)}'&$orderby=id desc&$top={top}&$skip={skip}"),
                HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer(), null);
        }

        /// <summary>
        /// Public constructor that only forwards to the base.
        /// </summary>
        public WebApiClientAnagraphicRatingsProxy(IWebApiClientAuthentication clientAuthentication) : base(clientAuthentication) { }

        /// <inheritdoc/>
        public override string Controller => "AnagraphicRatings";
    }
    
    /// <summary>
    /// Implements methods for the operation of anagraphic/sources.
    /// </summary>
    public class WebApiClientAnagraphicSourcesProxy : WebApiClientBusinessObjectProxy, IWebApiClientAnagraphicSourcesProxy
    {
        /// <inheritdoc/>
        public async Task<long[]> FindIdsByDescription(string description, int skip = 0, int top = 100)
        {
            // Same description search, sent to the AnagraphicSources controller.
            return await HttpUtils.ExecuteRequest<long[]>(this.GetServiceUri(Controller, null,
                "SearchIds", null, $"$filter=description eq '{EscapeODataLiteral(description)}'&$orderby=id desc&$top={top}&$skip={skip}"),
                HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer(), null);
        }

        /// <summary>
        /// Public constructor that only forwards to the base.
        /// </summary>
        public WebApiClientAnagraphicSourcesProxy(IWebApiClientAuthentication clientAuthentication) : base(clientAuthentication) { }

        /// <inheritdoc/>
        public override string Controller => "AnagraphicSources";
    }


    /// <summary>
    /// Implements methods for the operation of anagraphic/statuses.
    /// </summary>
    public class WebApiClientAnagraphicStatusesProxy : WebApiClientBusinessObjectProxy, IWebApiClientAnagraphicStatusesProxy
    {
        /// <inheritdoc/>
        public async Task<long[]> FindIdsByDescription(string description, int skip = 0, int top = 100)
        {
            // Same description search; the URI uses the AnagraphicStates controller name given
            // below.
            return await HttpUtils.ExecuteRequest<long[]>(this.GetServiceUri(Controller, null,
                "SearchIds", null, $"$filter=description eq '{EscapeODataLiteral(description)}'&$orderby=id desc&$top={top}&$skip={skip}"),
                HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer(), null);
        }

        /// <summary>
        /// Public constructor that only forwards to the base.
        /// </summary>
        public WebApiClientAnagraphicStatusesProxy(IWebApiClientAuthentication clientAuthentication) : base(clientAuthentication) { }

        /// <inheritdoc/>
        public override string Controller => "AnagraphicStates";
    }

  

    /// <summary>
    /// Implements methods for the operation of anagraphic/business roles.
    /// </summary>
    public class WebApiClientBusinessRolesProxy : WebApiClientBusinessObjectProxy, IWebApiClientBusinessRolesProxy
    {
        /// <inheritdoc/>
        public async Task<long[]> FindIdsByName(string name, int skip = 0, int top = 100)
        {
            // Matches on the roleName field rather than description, with the value quote-doubled
            // and escaped as an OData string literal.
            return await HttpUtils.ExecuteRequest<long[]>(this.GetServiceUri(Controller, null,
                "SearchIds", null, $"$filter=roleName eq '{EscapeODataLiteral(name)}'&$orderby=id desc&$top={top}&$skip={skip}"),
                HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer(), null);
        }

        /// <inheritdoc/>
        public WebApiClientBusinessRolesProxy(IWebApiClientAuthentication clientAuthentication) : base(clientAuthentication) { }

        /// <inheritdoc/>
        public override string Controller => "BusinessRoles";
    }
}
