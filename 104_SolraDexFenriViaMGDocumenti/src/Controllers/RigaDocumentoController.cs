namespace SolraDex.FenriVia.MG_Documenti.Controllers
{
    using SolraDex.AlyCE.Services.Controllers;

    /// <summary>
    /// Controller for searching operations about MG_DOCUMENTI.DocumentoRigaMG entity.
    /// </summary>
    public class RigaDocumentoController : BaseSearchController
    {
        /// <summary>
        /// Initialize a new instance of the class RigaDocumentoController.
        /// </summary>
        public RigaDocumentoController() { }

        /// <summary>
        /// Initialize a new instance of the class RigaDocumentoController.
        /// </summary>
        /// <param name="disableRoutingConfiguration">Whether disabling the routing configuration.</param>
        internal RigaDocumentoController(bool disableRoutingConfiguration) : base(disableRoutingConfiguration) { }
    }
}
