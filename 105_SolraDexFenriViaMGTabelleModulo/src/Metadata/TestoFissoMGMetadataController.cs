using Nancy.Swagger;
using Nancy.Swagger.Services;
using SolraDex.AlyCE.Services.Controllers.Metadata;
using SolraDex.FenriVia.MG_TabelleModulo.Controllers;
using SolraDex.FenriVia.MG_TabelleModulo.DTO;
using WebApi.Shared;

namespace SolraDex.FenriVia.MG_TabelleModulo.Metadata
{
    public class ObberaFissoMGMetadataController : V1MetadataController<ObberaFissoMGDTO>
    {
        #region Constructors

        /// <summary>
        /// Builds its own controller with routing disabled, so describing the endpoint for Swagger
        /// never registers its routes a second time.
        /// </summary>
        public ObberaFissoMGMetadataController(ISwaggerModelCatalog modelCatalog, ISwaggerTagCatalog tagCatalog, IConnectionStringSearcher searcher)
            : base(new ObberaFissoMGController(true), modelCatalog, tagCatalog, searcher)
        { }

        #endregion Constructors
    }
}
