/*
 * Adds a POST operation that fetches an "Azienda" by id. It is chosen only when the query
 * parameter "_op" equals "getbyid_polyedro", ignoring case. The id comes from the optional URL
 * segment, or else from the form body. A missing id raises BadRequestException. The manager's
 * result becomes a plain not-found text when it carries no DTO, or the serialized DTO otherwise,
 * and in both cases it takes the result's status code.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using Nancy;
using Nancy.Routing;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.Exceptions;
using SolraDex.AlyCE.Services.Controllers;
using SolraDex.AlyCE.Services.Controllers.Helpers;
using SolraDex.FenriVia.CO_TabelleModulo.Managers;

namespace SolraDex.FenriVia.CO_TabelleModulo.Controllers
{
    public class AziendaCOController : V1Controller
    {
        internal const String GetByIdPolyedroOp = "getbyid_polyedro";

        /// <summary>
        /// Yields "Azienda_GetByIdPolyedro" with the current ResourceName.
        /// </summary>
        internal String GetByIdPolyedroOpId => $"{ResourceName}_GetByIdPolyedro";

        public override String ResourceName => "Azienda";

        public AziendaCOController()
        {
            PartialConstructor();
        }

        internal AziendaCOController(bool disableRoutingConfiguration) : base(disableRoutingConfiguration)
        {
            PartialConstructor();
        }

        private void PartialConstructor()
        {
            // When routing is disabled, the extra operation is not registered.
            if (DisableRoutingConfiguration) return;

            ConfigureGetByIdPolyedro();
        }



        private void ConfigureGetByIdPolyedro()
        {
            Func<RequestParams<AziendaCOManager>, Response> opHandler = GetByIdPolyedro;
            // The triple braces produce the route segment "{id?}", so the id may be left out of
            // the URL.
            AddToPost<AziendaCOManager>(GetByIdPolyedroOpId, opHandler, $"{{{"id"}?}}",
                ctx =>
                {
                    DynamicDictionary urlQuery = ctx.Request.Query;
                    String op = RequestUtils.TryGetDynamicValue<String>(urlQuery, "_op");
                    return String.Equals(GetByIdPolyedroOp, op, StringComparison.OrdinalIgnoreCase);
                });
        }

        private Response GetByIdPolyedro(RequestParams<AziendaCOManager> r)
        {
            String id = ((dynamic)r.UrlVariables)["id"];

            if (String.IsNullOrEmpty(id))
            {
                // This fallback lets clients post the id as a form field instead of a path
                // segment.
                IDictionary<String, Object> queries = this.Request.Form;
                if (queries.TryGetValue("id", out  object ans)) id = Convert.ToString(ans);
            }

            if (String.IsNullOrEmpty(id))
            {
                var e = $"mandatory parameter '{"id"}' not specified";
                throw new BadRequestException(e);
            }

            var opParams = new GetByIdPolyedroParams(id, r.AdditionalParams);
            var result = r.Manager.GetByIdPolyedro(opParams);
            Debug.Assert(result != null, "result != null");

            var dto = result.DTO;
            Response response;
            if (dto == null)
            {
                // The string converts implicitly to a Response; the content type is taken from the
                // manager result, not from serialization.
                response = $"resource '{id}' not found";
                response.ContentType = result.ContentType;
            }
            else
            {
                response = ResponseUtils.Serialize(this, dto);
                Debug.Assert(!String.Equals("text/html", response.ContentType, StringComparison.OrdinalIgnoreCase),
                    "!String.Equals('text/html', response.ContentType, Keys.StrComp)");
            }

            // The manager decides the status, so the not-found text carries whatever status code
            // the result holds.
            response.StatusCode = (HttpStatusCode)result.StatusCode;

            return response;
        }
    }
}
