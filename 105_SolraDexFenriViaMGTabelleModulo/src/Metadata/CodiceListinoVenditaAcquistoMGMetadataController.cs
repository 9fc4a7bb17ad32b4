/*
 * Serves Swagger metadata for CodiceListinoVenditaAcquistoMGDTO. It passes V1MetadataController a
 * new CodiceListinoVenditaAcquistoMGController built with disableRoutingConfiguration set to true,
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
    public class CodiceListinoVenditaAcquistoMGMetadataController : V1MetadataController<CodiceListinoVenditaAcquistoMGDTO>
    {
        /// <summary>
        /// The controller is created here with new, not injected, so each metadata controller gets
        /// its own instance.
        /// </summary>
        public CodiceListinoVenditaAcquistoMGMetadataController(ISwaggerModelCatalog modelCatalog, ISwaggerTagCatalog tagCatalog, IConnectionStringSearcher searcher) : base(new Controllers.CodiceListinoVenditaAcquistoMGController(true), modelCatalog, tagCatalog, searcher) { }
    }
}
