/*
 * Exposes the SottoGruppoArticoliMG resource through V1Controller with Get, List, Search and
 * Lookup enabled. For Get, Lookup and List requests it turns three query-string filters into
 * additional parameters. Each of CodFamMg53, CodSfamMg54 and CodGruppoMg55 is then present in the
 * parameter set, holding the query value as a string, or an empty string when the query lacks that
 * key.
 */
namespace SolraDex.FenriVia.MG_TabelleModulo.Controllers
{
    using SolraDex.AlyCE.Services.Common;
    using SolraDex.AlyCE.Services.Controllers;

    //SolraDex.Alyante.SottoGruppoArticoliMG_
    public class SottoGruppoArticoliMGController : V1Controller
    {
        /// <summary>
        /// Insert and Update are not among the flags returned here.
        /// </summary>
        public override RequestContext Capabilities
        {
            get
            {
                return RequestContext.Get | RequestContext.List | RequestContext.Search | RequestContext.Lookup;
            }
        }

        protected override System.Collections.Generic.IDictionary<string, string> GetAdditionalParameters(RequestContext context)
        {
            // The base result may be null; a fresh dictionary is used in that case, so this method
            // never returns null.
            var addtParam = base.GetAdditionalParameters(context) ?? 
                new System.Collections.Generic.Dictionary<string, string>();

            switch (context)
            {
                // Search is enabled but not listed here, so search requests get the base
                // parameters without the three filter keys.
                case RequestContext.Get:
                    case RequestContext.Lookup:
                    case RequestContext.List:

                    dynamic filters = this.Request.Query;
                    // An empty or null Key means the query had no CodFamMg53 entry.
                    var parameters = WebApi.Shared.Keys.TryPair((System.Collections.Generic.IDictionary<string, object>)filters, "CodFamMg53");
                    if (!string.IsNullOrEmpty(parameters.Key))
                    {
                        var parameterValue = System.Convert.ToString(parameters.Value);
                        // Add throws if the base dictionary already holds this key.
                        // Convert.ToString turns a null value into an empty string.
                        addtParam.Add("CodFamMg53", parameterValue);
                    }
                    else
                    {
                        addtParam.Add("CodFamMg53", string.Empty);
                    }

                    parameters = WebApi.Shared.Keys.TryPair((System.Collections.Generic.IDictionary<string, object>)filters, "CodSfamMg54");
                    if (!string.IsNullOrEmpty(parameters.Key))
                    {
                        var parameterValue = System.Convert.ToString(parameters.Value);
                        addtParam.Add("CodSfamMg54", parameterValue);
                    }
                    else
                    {
                        addtParam.Add("CodSfamMg54", string.Empty);
                    }

                    parameters = WebApi.Shared.Keys.TryPair((System.Collections.Generic.IDictionary<string, object>)filters, "CodGruppoMg55");
                    if (!string.IsNullOrEmpty(parameters.Key))
                    {
                        var parameterValue = System.Convert.ToString(parameters.Value);
                        addtParam.Add("CodGruppoMg55", parameterValue);
                    }
                    else
                    {
                        addtParam.Add("CodGruppoMg55", string.Empty);
                    }
                    break;
            }

            return addtParam;
        }

        /// <summary>
        /// This needs to be defined in order to allow auto route mapping.
        /// </summary>
        public SottoGruppoArticoliMGController()
        {
        }

        internal SottoGruppoArticoliMGController(bool disableRoutingConfiguration)
            : base(disableRoutingConfiguration)
        {
        }
    }
}
