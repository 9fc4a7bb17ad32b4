/*
 * Declares a V1Controller subclass with no members of its own, so all its behaviour is inherited
 * from the base class.
 */
using Nancy;
using SolraDex.AlyCE.Services.Controllers;
using SolraDex.AlyCE.Services.Controllers.Extendibility;
using SolraDex.FenriVia.MG_TabelleModulo.DTO;

namespace SolraDex.FenriVia.MG_TabelleModulo.Controllers
{
    public class CliForCIGCUPMGController : V1Controller
    {
        public CliForCIGCUPMGController() { }

        /// <summary>
        /// CliForCIGCUPMGMetadataController builds an instance through this constructor, passing
        /// true, which is handed unchanged to the base constructor.
        /// </summary>
        internal CliForCIGCUPMGController(bool disableRoutingConfiguration) : base(disableRoutingConfiguration) { }
    }
}
