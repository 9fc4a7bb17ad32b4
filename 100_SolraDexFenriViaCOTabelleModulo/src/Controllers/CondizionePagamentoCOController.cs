/*
 * Declares a controller whose capabilities are limited to detail, list, insert and update; Delete
 * is left out of the combined flags.
 */
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Controllers;

namespace SolraDex.FenriVia.CO_TabelleModulo.Controllers
{
    public class CondizionePagamentoCOController : V1Controller
    {
        /// <summary>
        /// The flags are combined bitwise, so any context not named here, including Delete, is
        /// excluded.
        /// </summary>
        public override RequestContext Capabilities
        {
            get { return RequestContext.Detail | RequestContext.List | RequestContext.Insert | RequestContext.Update; }
        }

        public CondizionePagamentoCOController()
        {
        }

        internal CondizionePagamentoCOController(bool disableRoutingConfiguration) : base(disableRoutingConfiguration)
        {
        }
    }
}
