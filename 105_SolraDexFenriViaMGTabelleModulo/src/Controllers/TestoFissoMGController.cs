/*
 * Declares a V1Controller subclass with no members of its own, so its behaviour comes from the
 * base type.
 */
using SolraDex.AlyCE.Services.Controllers;
using SolraDex.AlyCE.Services.Managers;
using SolraDex.FenriVia.MG_TabelleModulo.DTO;
using SolraDex.FenriVia.MG_TabelleModulo.Managers;

namespace SolraDex.FenriVia.MG_TabelleModulo.Controllers
{
    public class TestoFissoMGController : V1Controller
    {
        #region Constructors

        public TestoFissoMGController() { }

        /// <summary>
        /// Forwards the flag to the base. TestoFissoMGMetadataController calls this with true.
        /// </summary>
        internal TestoFissoMGController(bool disableRoutingConfiguration) : base(disableRoutingConfiguration) { }

        #endregion Constructors
    }
}
