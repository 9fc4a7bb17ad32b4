/*
 * Serves the ContoPdcCG resource through the V1Controller base and, for list and single-item reads
 * only, copies the GruppoCg10 value from the query string into the extra parameters passed on to
 * the manager layer. The query-string key is the name of the DTO property that DTOUtils maps from
 * the entity property GruppoCg10, not necessarily that literal text.
 */
using System;
using System.Collections.Generic;
using System.Reflection;
using SolraDex.FenriVia.CG_TabelleModulo.DTO;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.DTO;
using SolraDex.AlyCE.Services.Controllers;
using WebApi.Shared;

namespace SolraDex.FenriVia.CG_TabelleModulo.Controllers
{
    public class ContoPdcCGController : V1Controller
    {
        #region Public Methods

        #endregion Public Methods

        #region Protected Methods
        protected override IDictionary<string, string> GetAdditionalParameters(RequestContext context)
        {
            // Starts from the base parameters, or an empty dictionary when the base returns null,
            // so the Add below never runs on null; Add still throws if the base already supplied
            // the same key.
            IDictionary<string, string> par = base.GetAdditionalParameters(context) ?? new Dictionary<string, string>();
            // Any other context skips the switch body and returns the parameters unchanged.
            switch (context)
            {
                //solo sulle get list e get di un singolo elemento di lookup piano dei conti (leggo il gruppo pdc dalla querystring e lo metto a disposizione del manager)
                case RequestContext.Detail:
                case RequestContext.List:
                    PropertyInfo gruppoDtoProp = DTOUtils.GetDTOProperty<ContoPdcCGDTO>("GruppoCg10");
                    if (gruppoDtoProp == null)
                    {
                        string cerr = string.Format("Expected dtoProperty for entityProperty '{0}' not found", "GruppoCg10");
                        if (Logger.IsErrorEnabled())
                            Logger.Error("ContoPdcCGController.GetAdditionalParameters: {0}", cerr);
                        // A missing DTO mapping aborts the request rather than quietly dropping
                        // the group filter.
                        throw new ArgumentOutOfRangeException(cerr);
                    }
                    string key = gruppoDtoProp.Name;
                    // The cast throws InvalidCastException if the query object does not implement
                    // IDictionary<string, object>.
                    IDictionary<string, object> query = (IDictionary<string, object>)Request.Query;
                    var pair = query.TryPair<object>(key);
                    // An empty Key in the returned pair is treated as the parameter being absent.
                    if (!string.IsNullOrEmpty(pair.Key))
                    {
                        // A null value becomes an empty string through Convert.ToString.
                        string value = Convert.ToString(pair.Value);
                        par.Add(key, value);
                    }
                    else
                    {
                        // An absent group only logs a warning; the request goes on without the
                        // parameter.
                        if (Logger.IsWarnEnabled())
                            Logger.Warn("ContoPdcCGController.GetAdditionalParameters: key param '{0}' not found in querystring", key);
                    }
                    break;
            }
            return par;
        }
        #endregion Protected Methods

        #region Ctors

        public ContoPdcCGController() : base()
        {
        }

        /// <summary>
        /// Forwards the flag to the base; ContoPdcCGMetadataController calls this with true.
        /// </summary>
        internal ContoPdcCGController(bool disableRoutingConfiguration)
            : base(disableRoutingConfiguration)
        {

        }
        #endregion Ctors
    }
}
