namespace SolraDex.FenriVia.MG_Documenti.Managers
{
    using SolraDex.AlyCE.Services.Managers;
    using SolraDex.FenriVia.MG_Documenti.DTO;

    /// <summary>
    /// Manager for searching operations about MG_DOCUMENTI.DocumentoRigaMG entity.
    /// </summary>
    public class RigaDocumentoManager : BaseSearchManager<DocumentoRigaMGDTO>
    {
        /// <summary>
        /// Name of the root entity managed by the manager.
        /// </summary>
        internal const string ManagerRootEntityName = "DocumentoCorpoMG";

        /// <summary>
        /// Retrieve the name of the root entity managed by the manager.
        /// </summary>
        public override string RootEntityName
        {
            // The root entity is DocumentoCorpoMG, not DocumentoRigaMG as the DTO is named;
            // changing it alters which entity searches run against.
            get { return ManagerRootEntityName; }
        }


        /// <summary>
        /// Initialize a new instance of the RigaDocumentoManager class.
        /// </summary>
        public RigaDocumentoManager()
        {
        }
    }
}
