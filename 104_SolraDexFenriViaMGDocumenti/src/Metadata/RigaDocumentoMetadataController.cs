namespace SolraDex.FenriVia.MG_Documenti.Metadata
{
    using Nancy.Swagger;
    using Nancy.Swagger.Services;
    using SolraDex.AlyCE.Services.Controllers.Metadata;
    using SolraDex.FenriVia.MG_Documenti.DTO;
    using SolraDex.FenriVia.MG_Documenti.Controllers;
    using SolraDex.AlyCE.Services.Common;
    using Swagger.ObjectModel;
    using WebApi.Shared;

    /// <summary>
    /// Metadata controller for managing MG_DOCUMENTI.DocumentoRigaMG data models (lighter) through the relevant manager.
    /// </summary>
    public class RigaDocumentoMetadataController : V1MetadataController<DocumentoRigaMGDTO>
    {
        /// <summary>
        /// Initialize a new instance of the lighter metadata controller.
        /// </summary>
        /// <param name="modelCatalog">Catalog for the generation of the definitions of schema and model.</param>
        /// <param name="tagCatalog">Catalog of the tags to use in the endpoints.</param>
        /// <param name="searcher">The <see cref="IConnectionStringSearcher"/>.</param>
        public RigaDocumentoMetadataController(
			ISwaggerModelCatalog modelCatalog,
			ISwaggerTagCatalog tagCatalog,
            IConnectionStringSearcher searcher)
            : base(new RigaDocumentoController(true), modelCatalog, tagCatalog, searcher)
        {
        }
    }
}
