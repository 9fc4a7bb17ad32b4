/*
 * Declares a V1Controller subclass that adds no members, so all of its behaviour is inherited from
 * the base class.
 */
using Nancy;
using SolraDex.AlyCE.Services.Controllers;
using SolraDex.AlyCE.Services.Controllers.Extendibility;
using SolraDex.FenriVia.MG_TabelleModulo.DTO;

namespace SolraDex.FenriVia.MG_TabelleModulo.Controllers
{
    public class CodiceListinoVenditaAcquistoMGController : V1Controller
    {
        public CodiceListinoVenditaAcquistoMGController() { }

        /// <summary>
        /// CodiceListinoVenditaAcquistoMGMetadataController calls this constructor with true, and
        /// the flag goes unchanged to the base constructor.
        /// </summary>
        internal CodiceListinoVenditaAcquistoMGController(bool disableRoutingConfiguration) : base(disableRoutingConfiguration) { }
    }
}
