/*
 * Declares a V1Controller subclass that adds no members, so all of its behaviour comes from the
 * base class.
 */
using Nancy;
using SolraDex.AlyCE.Services.Controllers;
using SolraDex.AlyCE.Services.Controllers.Extendibility;
using SolraDex.FenriVia.MG_TabelleModulo.DTO;

namespace SolraDex.FenriVia.MG_TabelleModulo.Controllers
{
    public class CodiceListinoPiuArticoliMGController : V1Controller
    {
        public CodiceListinoPiuArticoliMGController() { }

        /// <summary>
        /// CodiceListinoPiuArticoliMGMetadataController calls this constructor with true, and the
        /// flag goes unchanged to the base constructor.
        /// </summary>
        internal CodiceListinoPiuArticoliMGController(bool disableRoutingConfiguration) : base(disableRoutingConfiguration) { }
    }
}
