/*
 * Serves Swagger metadata for CodiceListinoPiuArticoliMGDTO. It passes V1MetadataController a new
 * CodiceListinoPiuArticoliMGController built with disableRoutingConfiguration set to true,
 * together with the injected model catalog, tag catalog and connection string searcher.
 */
using Nancy.Swagger;
using Nancy.Swagger.Services;
using SolraDex.AlyCE.Services.Controllers.Metadata;
using SolraDex.FenriVia.MG_TabelleModulo.Controllers;
using SolraDex.FenriVia.MG_TabelleModulo.DTO;
using WebApi.Shared;

namespace SolraDex.FenriVia.MG_TabelleModulo.Metadata
{
    public class CodiceListinoPiuArticoliMGMetadataController : V1MetadataController<CodiceListinoPiuArticoliMGDTO>
    {
        /// <summary>
        /// The controller is created here with new, not injected, so each metadata controller gets
        /// its own instance.
        /// </summary>
        public CodiceListinoPiuArticoliMGMetadataController(ISwaggerModelCatalog modelCatalog, ISwaggerTagCatalog tagCatalog, IConnectionStringSearcher searcher) : base(new Controllers.CodiceListinoPiuArticoliMGController(true), modelCatalog, tagCatalog, searcher) { }
    }
}
