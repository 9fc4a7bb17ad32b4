/*
 * Exposes a POST search for price lists by reference date on ListinoArticoloLIManager. The route
 * is matched only when the query's _op equals SearchListino, ignoring case. The handler reads the
 * JSON body and requires it to be non-empty with DataRiferimento set. It wraps the body in
 * SearchListinoParams and calls the manager's SearchListino. The returned GetByIdResult becomes a
 * serialized DTO, or a plain-text message when no list was found, with the result's status code
 * either way. Both constructors run PartialConstructor, so the route is registered the same way
 * whichever one is used.
 */
using Nancy;
using Nancy.Extensions;
using Nancy.Swagger;
using System;
using SolraDex.FenriVia.LI_TabelleModulo.Managers;
using SolraDex.Alyante.LI_TabelleModulo;
using SolraDex.FenriVia.LI_TabelleModulo.DTO;
using System.Security;
using System.Dynamic;
using Nancy.Security;
using SolraDex.AlyCE.Shared.Conventions;
using SolraDex.AlyCE.Services.Controllers;
using SolraDex.AlyCE.Services.Controllers.Helpers;
using SolraDex.AlyCE.Services.Common.RouteMetadata;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.Exceptions;
using SolraDex.AlyCE.Services.Common.Results;
using SolraDex.AlyCE.DomainModel;
using static SolraDex.FenriVia.LI_TabelleModulo.Managers.Custom.SearchListinoParams;

using SolraDex.FenriVia.LI_TabelleModulo.Managers.Custom;
using SolraDex.FenriVia.LI_TabelleModulo;


namespace SolraDex.FenriVia.LI_TabelleModulo.Controllers
{
	public class ListinoArticoloLIController : BaseSearchController
	{
        /// <summary>
        /// Shared name used as the route key, the required _op value and, in the metadata
        /// controller, the Swagger operation id and Describe key.
        /// </summary>
        public static string SearchListino = "searchlistino";
        private void PartialConstructor()
        {
            ConfigureSearchListino();
        }

        private void ConfigureSearchListino()
        {
            // The format call turns the doubled braces into single ones, so the template reads
            // {._op=searchlistino?}. The lambda lets a request through only when its _op query
            // value equals SearchListino.
            AddToPost<ListinoArticoloLIManager>(
                     SearchListino,
                     ExecuteSearchListino,
                     string.Format("{{._op={0}?}}", SearchListino),
                     ctx => String.Equals(SearchListino, RequestUtils.TryGetDynamicValue<string>((DynamicDictionary)ctx.Request.Query, "_op"), StringComparison.OrdinalIgnoreCase)
             );
         }
        public ListinoArticoloLIController() : base()
        {
            PartialConstructor();
        }
        internal ListinoArticoloLIController(bool disableRoutingConfiguration) : base(disableRoutingConfiguration)
        {
            PartialConstructor();
        }

        
        private Response ExecuteSearchListino(RequestParams<ListinoArticoloLIManager> requestParams)
        {

            string json = Request.Body.AsString();
            // A missing or empty body is rejected before deserialization, so SearchListinoGroupDTO
            // is never built from empty text.
            if (string.IsNullOrEmpty(json))
            {
                throw new BadRequestException("mandatory parameter body SearchListinoParams not specified");
            }

           var searchListinoDTo = Utils.FromJson<SearchListinoGroupDTO>(json);
           
            // A DataRiferimento equal to 01-01-0001, the DateTime default, counts as not supplied
            // and is rejected.
            if(searchListinoDTo.DataRiferimento == DateTime.Parse("01-01-0001"))
            {
                throw new BadRequestException("mandatory parameter body SearchListinoParams.DataRiferimento not specified");
            }

            var @params = new SearchListinoParams(searchListinoDTo);
            GetByIdResult getByIdResult = requestParams.Manager.SearchListino(@params);
            IDTO dto = getByIdResult.DTO;

            Response response;
            // A null DTO means the manager found no list covering the date. The string becomes the
            // response body and keeps the result's content type.
            if(dto == null)
            {
                response = "No valid list between this range of dates";
                response.ContentType = getByIdResult.ContentType;
            } else
            {
                response = ResponseUtils.Serialize(this, dto);
            }
            response.StatusCode = (HttpStatusCode)getByIdResult.StatusCode;

            return response;
        }
    }
}
