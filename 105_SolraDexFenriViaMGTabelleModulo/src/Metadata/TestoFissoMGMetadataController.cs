/*
 * Provides metadata for TestoFissoMGDTO through V1MetadataController. It passes the base a
 * matching controller along with the Swagger catalogs and connection-string searcher.
 */
using Nancy.Swagger;
using Nancy.Swagger.Services;
using SolraDex.AlyCE.Services.Controllers.Metadata;
using SolraDex.FenriVia.MG_TabelleModulo.Controllers;
using SolraDex.FenriVia.MG_TabelleModulo.DTO;
using WebApi.Shared;

namespace SolraDex.FenriVia.MG_TabelleModulo.Metadata
{
    public class TestoFissoMGMetadataController : V1MetadataController<TestoFissoMGDTO>
    {
        #region Constructors

        /// <summary>
        /// Creates a new TestoFissoMGController through its internal constructor with routing
        /// configuration disabled, once per metadata controller instance.
        /// </summary>
        public TestoFissoMGMetadataController(ISwaggerModelCatalog modelCatalog, ISwaggerTagCatalog tagCatalog, IConnectionStringSearcher searcher)
            : base(new TestoFissoMGController(true), modelCatalog, tagCatalog, searcher)
        { }

        #endregion Constructors
    }
}
