/*
 * Adds a POST operation that checks the progressive-movement state of a VAT code, chosen when the
 * query parameter "_op" equals "verifica_movimentazione_progressivi", ignoring case. The id is
 * taken from the optional URL segment or else from the form body. A missing id raises
 * BadRequestException. The manager's result content is returned directly as the response, with the
 * result's content type and status code applied to it.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.Exceptions;
using SolraDex.AlyCE.Services.Common.Results;
using SolraDex.AlyCE.Services.Controllers;
using SolraDex.AlyCE.Services.Controllers.Helpers;
using SolraDex.FenriVia.CO_TabelleModulo.Managers;
using Nancy;


namespace SolraDex.FenriVia.CO_TabelleModulo.Controllers
{
    public class CodIvaCOController : V1Controller
    {
        internal const String VerificaMovimentazioneProgressiviOp = "verifica_movimentazione_progressivi";

        public override String ResourceName => "Iva";

        public CodIvaCOController()
        {
            PartialConstructor();
        }

        internal CodIvaCOController(bool disableRoutingConfiguration) : base(disableRoutingConfiguration)
        {
            PartialConstructor();
        }

        private void PartialConstructor()
        {
            // When routing is disabled, the operation is not registered.
            if (DisableRoutingConfiguration) return;

            ConfigureVerificaMovimentatoProgressivi();
        }

        /// <summary>
        /// Yields "Iva_VerificaMovimentazioneProgressivi" with the current ResourceName.
        /// </summary>
        internal String VerificaMovimentazioneProgressiviOpId => $"{ResourceName}_VerificaMovimentazioneProgressivi";

        private void ConfigureVerificaMovimentatoProgressivi()
        {
            Func<RequestParams<CodIvaCOManager>, Response> opHandler = VerificaMovimentazioneProgressivi;
            AddToPost<CodIvaCOManager>(VerificaMovimentazioneProgressiviOpId, opHandler, $"{{{"id"}?}}",
                ctx =>
                {
                    DynamicDictionary urlQuery = ctx.Request.Query;
                    String op = RequestUtils.TryGetDynamicValue<String>(urlQuery, "_op");
                    return String.Equals(VerificaMovimentazioneProgressiviOp, op, StringComparison.OrdinalIgnoreCase);
                });
        }

        private Response VerificaMovimentazioneProgressivi(RequestParams<CodIvaCOManager> r)
        {
            String id = ((dynamic)r.UrlVariables)["id"];

            // Falls back to a form field when the path segment is absent.
            if (String.IsNullOrEmpty(id))
            {
                IDictionary<String, Object> queries = this.Request.Form;
                if (queries.TryGetValue("id", out  object ans)) id = Convert.ToString(ans);
            }

            if (String.IsNullOrEmpty(id))
            {
                var e = $"mandatory parameter '{"id"}' not specified";
                throw new BadRequestException(e);
            }

            var opParams = new VerificaMovimentatoProgressiviParams(id, r.AdditionalParams);
            var result = r.Manager.VerificaMovimentatoProgressivi(opParams);
            Debug.Assert(result != null, "result != null");

            // The content is expected to already be a Response; its content type and status are
            // then overwritten from the result.
            var response = (Response)result.Content;
            response.ContentType = result.ContentType;
            response.StatusCode = (HttpStatusCode)result.StatusCode;
            return response;
        }
    }
}
