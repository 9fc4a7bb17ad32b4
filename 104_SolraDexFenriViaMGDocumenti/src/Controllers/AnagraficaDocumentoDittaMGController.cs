namespace SolraDex.FenriVia.MG_Documenti.Controllers
{
    using SolraDex.AlyCE.Services.Controllers;

    /// <summary>
    /// Controller per le operazioni riguardanti l'entità AnagraficaDocumentoDittaMG.
    /// </summary>
    public class AnagraficaDocumentoDittaMGController : V1Controller
    {
        /// <summary>
        /// Inizializza una nuova istanza della classe AnagraficaDocumentoDittaMGController.
        /// </summary>
        public AnagraficaDocumentoDittaMGController() { }

        /// <summary>
        /// Inizializza una nuova istanza della classe AnagraficaDocumentoDittaMGController.
        /// </summary>
        /// <param name="disableRoutingConfiguration">Indica se disabilitare la configurazione delle rotte.</param>
        internal AnagraficaDocumentoDittaMGController(bool disableRoutingConfiguration)
            : base(disableRoutingConfiguration) { }
    }
}
