namespace SolraDex.FenriVia.WFO.Managers
{
    using Newtonsoft.Json;

    using SolraDex.Alyante.MG_Documenti;
    using SolraDex.FenriVia.WFO.Common;
    using SolraDex.FenriVia.WFO.Converters;

    /// <summary>
    /// The documento of manager.
    /// </summary>
    public class DocumentoOFManager : BaseDocumentoManager
    {
        /// <summary>
        /// The manager entity name.
        /// </summary>
        public const string ManagerEntityName = "DocumentoOF";

        /// <summary>
        /// The manager root entity name.
        /// </summary>
        private const string ManagerRootEntityName = "DocumentoTestataMG";

        /// <summary>
        /// The entity name.
        /// </summary>
        public override string EntityName
        {
            // The name the workflow uses for this document type; all document behavior comes from
            // BaseDocumentoManager.
            get { return ManagerEntityName; }
        }

        /// <summary>
        /// The root entity name.
        /// </summary>
        public override string RootEntityName
        {
            // The header entity is the root, so documents are addressed by their header record.
            get { return ManagerRootEntityName; }
        }
    }
}
