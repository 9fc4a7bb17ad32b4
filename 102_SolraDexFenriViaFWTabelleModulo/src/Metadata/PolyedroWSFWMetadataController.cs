/*
 * Publishes Swagger metadata for the Polyedro resource by passing a PolyedroWSFWController
 * instance to V1MetadataController, adding nothing beyond the base description.
 */
using Nancy.Swagger;
using Nancy.Swagger.Services;
using SolraDex.FenriVia.FW_TabelleModulo.Controllers;
using SolraDex.FenriVia.FW_TabelleModulo.DTO;
using SolraDex.AlyCE.Services.Common.Exceptions;
using SolraDex.AlyCE.Services.Controllers.Metadata;
using WebApi.Shared;

namespace SolraDex.FenriVia.FW_TabelleModulo.Metadata
{
    public class PolyedroWSFWMetadataController : V1MetadataController<PolyedroWSFWDTO>
    {
        public PolyedroWSFWMetadataController(ISwaggerModelCatalog modelCatalog, ISwaggerTagCatalog tagCatalog, IConnectionStringSearcher searcher)
            : base(new PolyedroWSFWController(true), modelCatalog, tagCatalog, searcher)
        {
            // ctor
        }
    }
}
