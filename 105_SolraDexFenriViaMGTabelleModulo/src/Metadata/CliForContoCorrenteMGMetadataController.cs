/*
 * Serves Swagger metadata for CliForContoCorrenteMGDTO. It passes V1MetadataController a new
 * CliForContoCorrenteMGController built with disableRoutingConfiguration set to true, together
 * with the injected model catalog, tag catalog and connection string searcher.
 */
using Nancy.Swagger;
using Nancy.Swagger.Services;
using SolraDex.AlyCE.Services.Controllers.Metadata;
using SolraDex.FenriVia.MG_TabelleModulo.Controllers;
using SolraDex.FenriVia.MG_TabelleModulo.DTO;
using WebApi.Shared;

namespace SolraDex.FenriVia.MG_TabelleModulo.Metadata
{
    public class CliForContoCorrenteMGMetadataController : V1MetadataController<CliForContoCorrenteMGDTO>
    {
        /// <summary>
        /// The controller is created here with new, not injected, so each metadata controller gets
        /// its own instance.
        /// </summary>
        public CliForContoCorrenteMGMetadataController(ISwaggerModelCatalog modelCatalog, ISwaggerTagCatalog tagCatalog, IConnectionStringSearcher searcher) : base(new Controllers.CliForContoCorrenteMGController(true), modelCatalog, tagCatalog, searcher) { }
    }
}
