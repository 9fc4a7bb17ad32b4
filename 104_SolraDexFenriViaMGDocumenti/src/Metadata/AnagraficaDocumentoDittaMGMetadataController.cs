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
    /// Metadata della manager per le operazioni riguardanti l'entità AnagraficaDocumentoDittaMG.
    /// </summary>
    public class AnagraficaDocumentoDittaMGMetadataController : V1MetadataController<AnagraficaDocumentoDittaMGDTO>
    {
        /// <summary>
        /// Istanzia un nuovo controller leggera di metadata.
        /// </summary>
        /// <param name="modelCatalog">Cataologo per la generazione degli schema con le definizioni del modello.</param>
        /// <param name="tagCatalog">Cataolgo dei tag utilizzabili negli endpoint.</param>
        /// <param name="searcher">Il <see cref="IConnectionStringSearcher"/>.</param>
        public AnagraficaDocumentoDittaMGMetadataController(
            ISwaggerModelCatalog modelCatalog,
            ISwaggerTagCatalog tagCatalog,
            IConnectionStringSearcher searcher)
            : base(new AnagraficaDocumentoDittaMGController(true), modelCatalog, tagCatalog, searcher)
        {
        }
    }
}
