namespace SolraDex.FenriVia.MG_TabelleModulo.Metadata
{
    using Nancy.Swagger;
    using Nancy.Swagger.Services;
    using SolraDex.FenriVia.MG_TabelleModulo.Controllers;
    using SolraDex.FenriVia.MG_TabelleModulo.DTO;
    using SolraDex.AlyCE.Services.Controllers.Metadata;
    using WebApi.Shared;

    /// <summary>
    ///     <para>Contains ConfezioneMGMetadataController type. </para>
    /// </summary>
    public class ConfezioneMGMetadataController : V1MetadataController<ConfezioneMGDTO>
    {
        /// <summary>
        ///     <para>
        ///         Initializes a new instance of the <see cref="ConfezioneMGMetadataController" /> class.
        ///     </para>
        /// </summary>
        /// <param name="modelCatalog">model catalog.</param>
        /// <param name="tagCatalog">tag catalog.</param>
        /// <param name="searcher">connection string searcher</param>
        public ConfezioneMGMetadataController(ISwaggerModelCatalog modelCatalog, ISwaggerTagCatalog tagCatalog, IConnectionStringSearcher searcher)
            : base(new ConfezioneMGController(true), modelCatalog, tagCatalog, searcher)
        {
        }
    }
}
