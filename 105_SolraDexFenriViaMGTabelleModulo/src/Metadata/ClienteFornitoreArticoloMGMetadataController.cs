/*
 * Serves Swagger metadata for ClienteFornitoreArticoloMGDTO. It passes V1MetadataController a new
 * ClienteFornitoreArticoloMGController built with the argument true, together with the injected
 * model catalog, tag catalog and connection string searcher.
 */
using Nancy.Swagger;
using Nancy.Swagger.Services;
using SolraDex.AlyCE.Services.Controllers.Metadata;
using SolraDex.FenriVia.MG_TabelleModulo.Controllers;
using SolraDex.FenriVia.MG_TabelleModulo.DTO;
using WebApi.Shared;

namespace SolraDex.FenriVia.MG_TabelleModulo.Metadata
{
    public class ClienteFornitoreArticoloMGMetadataController : V1MetadataController<ClienteFornitoreArticoloMGDTO>
    {
        /// <summary>
        /// The controller is created here with new, not injected, so each metadata controller gets
        /// its own instance.
        /// </summary>
        public ClienteFornitoreArticoloMGMetadataController(ISwaggerModelCatalog modelCatalog, ISwaggerTagCatalog tagCatalog, IConnectionStringSearcher searcher) : base(new Controllers.ClienteFornitoreArticoloMGController(true), modelCatalog, tagCatalog, searcher) { }
    }
}
