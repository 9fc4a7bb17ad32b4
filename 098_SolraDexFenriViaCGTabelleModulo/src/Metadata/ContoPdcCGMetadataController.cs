/*
 * Builds the Swagger metadata controller for ContoPdcCGDTO around a new ContoPdcCGController
 * created through its internal constructor with true, handing the model catalog, tag catalog and
 * connection-string searcher to V1MetadataController.
 */
using Nancy.Swagger;
using Nancy.Swagger.Services;
using SolraDex.FenriVia.CG_TabelleModulo.Controllers;
using SolraDex.FenriVia.CG_TabelleModulo.DTO;
using SolraDex.AlyCE.Services.Controllers.Metadata;
using SolraDex.AlyCE.Services.Routing;
using WebApi.Shared;

namespace SolraDex.FenriVia.CG_TabelleModulo.Metadata
{
    public class ContoPdcCGMetadataController : V1MetadataController<ContoPdcCGDTO>
    {
        #region Ctors

        public ContoPdcCGMetadataController(ISwaggerModelCatalog modelCatalog, ISwaggerTagCatalog tagCatalog, IConnectionStringSearcher searcher) :
            base(new ContoPdcCGController(true), modelCatalog, tagCatalog, searcher)
        {
        }
        #endregion Ctors
    }
}
