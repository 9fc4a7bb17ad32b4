/*
 * Declares a V1Controller subclass with no members of its own, so everything it does comes from
 * the base class.
 */
using Nancy;
using SolraDex.AlyCE.Services.Controllers;
using SolraDex.AlyCE.Services.Controllers.Extendibility;
using SolraDex.FenriVia.MG_TabelleModulo.DTO;

namespace SolraDex.FenriVia.MG_TabelleModulo.Controllers
{
    public class CliForContoCorrenteMGController : V1Controller
    {
        public CliForContoCorrenteMGController() { }

        /// <summary>
        /// CliForContoCorrenteMGMetadataController calls this constructor with true, and the flag
        /// is passed unchanged to the base constructor.
        /// </summary>
        internal CliForContoCorrenteMGController(bool disableRoutingConfiguration) : base(disableRoutingConfiguration) { }
    }
}
