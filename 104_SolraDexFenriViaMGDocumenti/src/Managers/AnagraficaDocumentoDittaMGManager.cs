namespace SolraDex.FenriVia.MG_Documenti.Managers
{
    using SolraDex.AlyCE.Services.Managers;
    using SolraDex.FenriVia.MG_Documenti.DTO;

    /// <summary>
    /// Manager per le operazioni riguardanti l'entità AnagraficaDocumentoDittaMG.
    /// </summary>
    public class AnagraficaDocumentoDittaMGManager : BaseManager<AnagraficaDocumentoDittaMGDTO>
    {
        /// <summary>
        /// Nome dell'entità radice gestita dal manager.
        /// </summary>
        internal const string ManagerRootEntityName = "AnagraficaDocumentoDittaMG";

        /// <summary>
        /// Restituisci il nome dell'entità radice gestita dal manager.
        /// </summary>
        public override string RootEntityName
        {
            // Searches and routing use this name as the root entity, so it must stay equal to the
            // constant above.
            get { return ManagerRootEntityName; }
        }

        /// <summary>
        /// Takes no setup; all behaviour comes from the base manager.
        /// </summary>
        public AnagraficaDocumentoDittaMGManager()
        {
        }
    }
}
