/*
 * Builds a V1MetadataController for AnagraficaLottoMGDTO. The constructor passes the base a new
 * AnagraficaLottoMGController, the Swagger model and tag catalogs, and the connection string
 * searcher it was given.
 */
namespace SolraDex.FenriVia.MG_TabelleModulo.Metadata
{
    using SolraDex.FenriVia.MG_TabelleModulo.DTO;
    using SolraDex.FenriVia.MG_TabelleModulo.Controllers;
    using SolraDex.FenriVia.MG_TabelleModulo.Managers;
	using SolraDex.AlyCE.Services.Controllers.Metadata;
	using Controllers = SolraDex.FenriVia.MG_TabelleModulo.Controllers;
	using Managers = SolraDex.FenriVia.MG_TabelleModulo.Managers;
	using Nancy.Swagger;
    using Nancy.Swagger.Services;
    using Swagger.ObjectModel;
	using WebApi.Shared;
		
	public class AnagraficaLottoMGMetadataController : V1MetadataController<AnagraficaLottoMGDTO>
	{
        /// <summary>
        /// Each metadata controller creates its own AnagraficaLottoMGController with
        /// disableRoutingConfiguration set to true and keeps no reference to it here.
        /// </summary>
        public AnagraficaLottoMGMetadataController(ISwaggerModelCatalog modelCatalog, ISwaggerTagCatalog tagCatalog, IConnectionStringSearcher searcher)
        : base(new AnagraficaLottoMGController(disableRoutingConfiguration:true), modelCatalog, tagCatalog, searcher)
        {
		}
    }
}
