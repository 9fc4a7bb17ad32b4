/*
 * Exposes a set of POST operations for one resource, each picked by the value of the "_op" query
 * parameter, and hands the work to PolyedroWSFWManager. Construction registers every handler
 * unless routing configuration is disabled. Each handler reads its input from the query string or
 * from a JSON body, calls one manager method, and builds a Nancy Response. The response takes its
 * content type and status code from the manager's result. A missing or unparsable body is reported
 * by throwing BadRequestException before the manager is called.
 */
using System;
using System.Collections.Generic;
using System.Net;
using Nancy;
using Nancy.Extensions;
using SolraDex.AlyCE.Services.Controllers;
using SolraDex.AlyCE.Services.Controllers.Helpers;
using SolraDex.AlyCE.Services.Common;
using SolraDex.FenriVia.FW_TabelleModulo.Managers;
using SolraDex.AlyCE.Services.Common.Exceptions;
using WebApi.Shared;
using SolraDex.AlyCE.Services.Common.Routing;
using SolraDex.FenriVia.FW_TabelleModulo.DTO;

namespace SolraDex.FenriVia.FW_TabelleModulo.Controllers
{
	public class PolyedroWSFWController : V1Controller
    {
        /// <summary>
        /// Query-string keys read by the portal companies operation; they are matched through
        /// Keys.TryPair.
        /// </summary>
        internal const string IncludeDisabledKey = "includeDisabled";
        internal const string PageNumberKey = "pageNumber";
        internal const string PageSizeKey = "pageSize";

        /// <summary>
        /// Values compared, ignoring case, with the "_op" query parameter to decide which
        /// registered handler serves a POST.
        /// </summary>
        internal const string PublishProcedureOp = "publish_procedure";
        internal const string SetWebAPIParamsOp = "set_webapi_params";
        internal const string GetBaseConfigurationOp = "get_base_configuration";
        internal const string PublishBaseConfigurationOp = "publish_base_configuration";
        internal const string GetPortalCompaniesOp = "get_portal_companies";
        internal const string JoinCompaniesOp = "join_companies";
        internal const string UnjoinCompaniesOp = "unjoin_companies";

        /// <summary>
        /// Registers the operation handlers unless the base class reports that routing
        /// configuration is disabled.
        /// </summary>
        public PolyedroWSFWController()
        {
            PartialConstructor();
        }

        /// <summary>
        /// Passes the flag to the base class; when it is true, PartialConstructor returns early and
        /// no handler is registered.
        /// </summary>
        internal PolyedroWSFWController(bool disableRoutingConfiguration)
            : base(disableRoutingConfiguration)
        {
            PartialConstructor();
        }

        /// <summary>
        /// Prefix of every operation id below, so for example PublishProcedureOpId is
        /// "polyedroservice_PublishProcedure".
        /// </summary>
        public override string ResourceName
        {
            get { return "polyedroservice"; }
        }

        internal string PublishProcedureOpId
        {
            get
            {
                return string.Format("{0}_PublishProcedure", ResourceName);
            }
        }
        internal string SetWebAPIParamsOpId
        {
            get
            {
                return string.Format("{0}_SetWebAPIParams", ResourceName);
            }
        }
        internal string GetBaseConfigurationOpId
        {
            get
            {
                return string.Format("{0}_GetBaseConfiguration", ResourceName);
            }
        }
        internal string GetPortalCompaniesOpId
        {
            get
            {
                return string.Format("{0}_GetPortalCompanies", ResourceName);
            }
        }
        internal string PublishBaseConfigurationOpId
        {
            get
            {
                return string.Format("{0}_PublishBaseConfiguration", ResourceName);
            }
        }
        internal string JoinCompaniesOpId
        {
            get
            {
                return string.Format("{0}_JoinCompanies", ResourceName);
            }
        }
        internal string UnjoinCompaniesOpId
        {
            get
            {
                return string.Format("{0}_UnjoinCompanies", ResourceName);
            }
        }

        /// <summary>
        /// Shared by both constructors; each Configure call adds one POST handler, and the order of
        /// the calls is the order of registration.
        /// </summary>
        private void PartialConstructor()
        {
            if (DisableRoutingConfiguration)
            {
                return;
            }
            ConfigurePublishMenu();
            ConfigureGetBaseConfiguration();
            ConfigurePublisBaseConfiguration();
            ConfigureGetPortalCompanies();
            ConfigureJoinCompanies();
            ConfigureUnjoinCompanies();
        }

        /// <summary>
        /// Registers the publish_procedure operation.
        /// </summary>
        private void ConfigurePublishMenu()
        {
            Func<RequestParams<PolyedroWSFWManager>, Response> opDelegate = request =>
            {
                // The settings are built from the request's AdditionalParams, not from the body.
                var settings = new PublishMenuParams(request.AdditionalParams);
                var opResult = request.Manager.PublishProcedure(settings);

                // The manager's Content is cast straight to a Nancy Response, so the manager
                // decides the body.
                Response response = (Response)opResult.Content;
                response.ContentType = opResult.ContentType;
                // Casting between the two HttpStatusCode enums keeps the numeric code, for example
                // 200 stays 200.
                response.StatusCode = (Nancy.HttpStatusCode)opResult.StatusCode;

                return response;
            };
            // Every registration passes string.Empty as its third argument, so only the op id and
            // this "_op" predicate tell the operations apart.
            AddToPost(PublishProcedureOpId, opDelegate, string.Empty,
                ctx => {
                    DynamicDictionary query = ctx.Request.Query;
                    // When "_op" is absent the value is compared as it comes back, and it only
                    // matches if it equals the constant.
                    string op = RequestUtils.TryGetDynamicValue<string>(query, "_op");
                    return string.Equals(PublishProcedureOp, op, StringComparison.OrdinalIgnoreCase);
                });
        }

        private void ConfigureGetBaseConfiguration()
        {
            Func<RequestParams<PolyedroWSFWManager>, Response> opDelegate = request =>
                {
                    var opResult = request.Manager.GetBaseConfiguration();
                    var bizFW_Polyedro_Configurazione = opResult.DTO;
                    Response response;
                    // A null DTO produces a plain-text body through Nancy's conversion from string
                    // to Response, with the manager's content type.
                    if (bizFW_Polyedro_Configurazione == null)
                    {
                        response = "Resource not found!";
                        response.ContentType = opResult.ContentType;
                    }
                    else
                    {
                        // A found configuration is serialized, and its content type is forced to
                        // JSON whatever the manager reported.
                        response = ResponseUtils.Serialize(this, bizFW_Polyedro_Configurazione);
                        response.ContentType = "application/json; charset=utf-8";
                    }
                    // The status code always comes from the manager, so a "Resource not found!"
                    // body carries whatever status the manager set.
                    response.StatusCode = (Nancy.HttpStatusCode)opResult.StatusCode;

                    return response;
                };
            AddToPost(GetBaseConfigurationOpId, opDelegate, string.Empty,
                ctx =>
                {
                    DynamicDictionary query = ctx.Request.Query;
                    string op = RequestUtils.TryGetDynamicValue<string>(query, "_op");
                    return string.Equals(GetBaseConfigurationOp, op, StringComparison.OrdinalIgnoreCase);
                });
        }

        private void ConfigurePublisBaseConfiguration()
        {
            Func<RequestParams<PolyedroWSFWManager>, Response> opDelegate = request =>
                {
                    // The body is read from the controller's current Nancy Request rather than
                    // from the lambda's request argument.
                    var body = Request.Body.AsString();
                    if (string.IsNullOrEmpty(body))
                    {
                        throw new BadRequestException("Mandatory parameter body PublishConfigurationParams not specified");
                    }
                    // Unlike the join and unjoin handlers, this handler does not check the
                    // deserialized DTO for null before passing it on.
                    PolyedroConfigurationDTO publishParams = Utils.FromJson<PolyedroConfigurationDTO>(body);
                    var opResult = request.Manager.PublishBaseConfiguration(publishParams);
                    var dtoResult = opResult.DTO;
                    Response response;
                    if (dtoResult == null)
                    {
                        response = "Resource not found!";
                        response.ContentType = opResult.ContentType;
                    }
                    else
                    {
                        // The result DTO is serialized as JSON, and a null result falls back to
                        // the same not-found text as the get operation.
                        response = ResponseUtils.Serialize(this, dtoResult);
                        response.ContentType = "application/json; charset=utf-8";
                    }
                    response.StatusCode = (Nancy.HttpStatusCode)opResult.StatusCode;

                    return response;
                };
            AddToPost(PublishBaseConfigurationOpId, opDelegate, string.Empty,
                ctx =>
                {
                    DynamicDictionary query = ctx.Request.Query;
                    string op = RequestUtils.TryGetDynamicValue<string>(query, "_op");
                    return string.Equals(PublishBaseConfigurationOp, op, StringComparison.OrdinalIgnoreCase);
                });
        }

        private void ConfigureGetPortalCompanies()
        {
            Func<RequestParams<PolyedroWSFWManager>, Response> opDelegate = request =>
                {
                    // Defaults used when a key is absent: disabled companies excluded, page 1,
                    // 1000 items per page.
                    bool includeDisabled = false;
                    int pageSize = 1000;
                    int pageNumber = 1;
                    IDictionary<string, object> routeValues = Request.Query;
                    // An empty key in the returned pair means the query has no such entry, and the
                    // default is kept.
                    var useCache = Keys.TryPair(routeValues, IncludeDisabledKey);
                    if (!string.IsNullOrEmpty(useCache.Key))
                    {
                        // If the value is present but does not parse, TryParse sets the out
                        // variable to false, replacing the default.
                        bool.TryParse(Convert.ToString(useCache.Value), out includeDisabled);
                    }
                    useCache = Keys.TryPair(routeValues, PageSizeKey);
                    if (!string.IsNullOrEmpty(useCache.Key))
                    {
                        // A present but non-numeric pageSize such as "abc" makes TryParse write 0,
                        // so the manager receives 0 rather than 1000; pageNumber below behaves the
                        // same way.
                        int.TryParse(Convert.ToString(useCache.Value), out pageSize);
                    }
                    useCache = Keys.TryPair(routeValues, PageNumberKey);
                    if (!string.IsNullOrEmpty(useCache.Key))
                    {
                        int.TryParse(Convert.ToString(useCache.Value), out pageNumber);
                    }

                    // The arguments go to the manager in the order pageSize, pageNumber,
                    // includeDisabled.
                    var opResult = request.Manager.GetPortalCompanies(pageSize, pageNumber, includeDisabled);

                    Response response;
                    // Only an OK result is serialized from PolyedroCompanyResult; any other status
                    // returns the manager's own Content.
                    if (opResult.StatusCode == System.Net.HttpStatusCode.OK)
                    {
                        response = ResponseUtils.Serialize(this, opResult.PolyedroCompanyResult);
                    }
                    else
                    {
                        response = (Response)opResult.Content;
                    }
                    // Here, unlike the configuration handlers, the manager's content type is used
                    // even for the serialized success body.
                    response.ContentType = opResult.ContentType;
                    response.StatusCode = (Nancy.HttpStatusCode)opResult.StatusCode;

                    return response;
                };
            AddToPost(GetPortalCompaniesOpId, opDelegate, string.Empty,
                ctx =>
                {
                    DynamicDictionary query = ctx.Request.Query;
                    string op = RequestUtils.TryGetDynamicValue<string>(query, "_op");
                    return string.Equals(GetPortalCompaniesOp, op, StringComparison.OrdinalIgnoreCase);
                });
        }
        /// <summary>
        /// Controller of the JoinCompanies operation between Alyante and Portal
        /// </summary>
        private void ConfigureJoinCompanies()
        {
            Func<RequestParams<PolyedroWSFWManager>, Response> opDelegate = request =>
            {
                // Checking for an empty body first gives a specific message before deserialization
                // is attempted.
                var body = Request.Body.AsString();
                if (string.IsNullOrEmpty(body))
                {
                    throw new BadRequestException("Mandatory parameter body JoinConfigurationDTO not specified");
                }
                var joinParams = Utils.FromJson<JoinConfigurationDTO>(body);
                
                // A body that deserializes to null, such as the JSON literal null, is rejected,
                // and the raw body is echoed in the error message.
                if(joinParams == null)
                {
                    string message = String.Format("DTO NULL - Error parsing body '{0}'", body);
                    throw new BadRequestException(message);
                }
                // As in publish_procedure, the manager's Content becomes the response body
                // unchanged, with its content type and status.
                var opResult = request.Manager.JoinCompanies(joinParams);
                Response response = (Response)opResult.Content;
                response.ContentType = opResult.ContentType;
                response.StatusCode = (Nancy.HttpStatusCode)opResult.StatusCode;

                return response;
            };
            AddToPost(JoinCompaniesOpId, opDelegate, string.Empty,
                ctx =>
                {
                    DynamicDictionary query = ctx.Request.Query;
                    string op = RequestUtils.TryGetDynamicValue<string>(query, "_op");
                    return string.Equals(JoinCompaniesOp, op, StringComparison.OrdinalIgnoreCase);
                });
        }
        /// <summary>
        /// Controller of the UnjoinCompanies operation between Alyante and Portal
        /// </summary>
        private void ConfigureUnjoinCompanies()
        {
            Func<RequestParams<PolyedroWSFWManager>, Response> opDelegate = request =>
            {
                // Same validation sequence as join: empty body first, then a null DTO, each
                // throwing BadRequestException.
                var body = Request.Body.AsString();
                if (string.IsNullOrEmpty(body))
                {
                    throw new BadRequestException("Mandatory parameter body UnjoinConfigurationDTO not specified");
                }
                var joinParams = Utils.FromJson<UnjoinConfigurationDTO>(body);

                if (joinParams == null)
                {
                    string message = String.Format("DTO NULL - Error parsing body '{0}'", body);
                    throw new BadRequestException(message);
                }
                // The parsed UnjoinConfigurationDTO goes to the manager, and the result is turned
                // into a response the same way as for join.
                var opResult = request.Manager.UnjoinCompanies(joinParams);
                Response response = (Response)opResult.Content;
                response.ContentType = opResult.ContentType;
                response.StatusCode = (Nancy.HttpStatusCode)opResult.StatusCode;

                return response;
            };
            // Registered last, matched when "_op" equals unjoin_companies in any letter case.
            AddToPost(UnjoinCompaniesOpId, opDelegate, string.Empty,
                ctx =>
                {
                    DynamicDictionary query = ctx.Request.Query;
                    string op = RequestUtils.TryGetDynamicValue<string>(query, "_op");
                    return string.Equals(UnjoinCompaniesOp, op, StringComparison.OrdinalIgnoreCase);
                });
        }
    }
}
