/*
 * Routes requests for an agency nested under a bank to the flat agency detail route, and supplies
 * the bank code to detail, update and delete requests as an extra parameter. The nested GET
 * handler looks up the flat GET route, copies the bank code from the URL into the query string,
 * then invokes that route. The bank code is then read from the query string in
 * GetAdditionalParameters, under the name of the DTO property mapped to "CodiceBanca".
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Nancy;
using Nancy.Routing;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.DTO;
using SolraDex.AlyCE.Services.Common.Results;
using SolraDex.AlyCE.Services.Controllers;
using SolraDex.AlyCE.Services.Controllers.Helpers;
using SolraDex.FenriVia.CO_TabelleModulo.DTO;
using WebApi.Shared;

namespace SolraDex.FenriVia.CO_TabelleModulo.Controllers
{
    public class AgenziaCOController : V1Controller
    {
        public override String ResourceName => "Agenzia";

        public AgenziaCOController()
        {
            PartialConstructor();
        }

        internal AgenziaCOController(bool disableRoutingConfiguration) : base(disableRoutingConfiguration)
        {
            PartialConstructor();
        }

        private void PartialConstructor()
        {
            if (DisableRoutingConfiguration) return;

            // Doubled braces are literal in the interpolated string, so this yields a template
            // such as "{ambiente}/{verticale?}/Banca/{codBanca}/Agenzia/{id}".
            var defaultPath = $"{{ambiente}}/{{verticale?}}/Banca/{{codBanca}}/{ResourceName}/{{id}}";
            Get[defaultPath] = r =>
            {
                // This must equal the path of exactly one registered GET route, compared ignoring
                // case; Single throws if it matches none or several.
                var flatPath = $"{ApiRoot}/{{ambiente}}/{{verticale?}}/{ResourceName}/{{id}}";
                var route = Routes.Single(rr =>
                {
                    var desc = rr.Description;
                    return String.Equals("GET", desc.Method, StringComparison.OrdinalIgnoreCase)
                           && String.Equals(flatPath, desc.Path, StringComparison.OrdinalIgnoreCase);
                });

                // The forwarded handler reads the bank code from the query string, so it is placed
                // there first; a missing segment becomes an empty string.
                Request.Query.codBanca = r.codBanca ?? String.Empty;
                return RouteHelper.Invoke(route, r);
            };
        }

        protected override IDictionary<String, String> GetAdditionalParameters(RequestContext context)
        {
            // The base may return null, in which case the extra parameters start from an empty
            // dictionary.
            var result = base.GetAdditionalParameters(context)
                         ?? new Dictionary<String, String>();

            // Only Detail, Update and Delete add the bank code; any other context gets the base
            // parameters unchanged.
            switch (context)
            {
                case RequestContext.Detail:
                case RequestContext.Update:
                case RequestContext.Delete:
                    {
                        var dtoProperty = DTOUtils.GetDTOProperty<AgenziaCODTO>("CodiceBanca");

                        // A missing DTO mapping is treated as a configuration error: it is logged
                        // and the request fails.
                        if (dtoProperty == null)
                        {
                            var err = $"Expected dtoProperty for entityProperty '{"CodiceBanca"}' not found";
                            if (Logger.IsErrorEnabled()) Logger.Error("AgenziaCOController.GetAdditionalParameters: {0}", err);
                            throw new ArgumentOutOfRangeException(err);
                        }

                        var paramName = dtoProperty.Name;
                        IDictionary<String, Object> queries = Request.Query;

                        var p = Keys.TryPair(queries, paramName);
                        if (!String.IsNullOrEmpty(p.Key))
                        {
                            String paramValue = Convert.ToString(p.Value);
                            // Add is used instead of the indexer, so a key already supplied by the
                            // base raises an exception rather than being overwritten.
                            result.Add(paramName, paramValue);
                        }
                        else
                        {
                            // A missing bank code is only logged; the request goes on without it.
                            if (Logger.IsWarnEnabled()) Logger.Warn("AgenziaCOController.GetAdditionalParameters: key param '{0}' not found in querystring", paramName);
                        }

                        break;
                    }
            }

            return result;
        }
    }
}
