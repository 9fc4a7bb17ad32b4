/*
 * Serves GruppoPdcCG through the V1Controller base with no custom behaviour; the internal
 * constructor passes its flag to the base and is called with true by
 * GruppoPdcCGMetadataController.
 */
using SolraDex.FenriVia.CG_TabelleModulo.DTO;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Services.Controllers;

namespace SolraDex.FenriVia.CG_TabelleModulo.Controllers
{
    public class GruppoPdcCGController : V1Controller
    {
        #region Ctors

        public GruppoPdcCGController()
            : base()
        {
        }

        internal GruppoPdcCGController(bool disableRoutingConfiguration)
            : base(disableRoutingConfiguration)
        {

        }
        #endregion Ctors
    }
}
