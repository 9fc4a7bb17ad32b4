/*
 * Swagger metadata for ValutaCODTO, inherited entirely from V1MetadataController.
 */
namespace SolraDex.FenriVia.CO_TabelleModulo.Metadata
{
	using SolraDex.AlyCE.Services.Controllers;
	using SolraDex.AlyCE.Services.Controllers.Metadata;
	using DTO = SolraDex.FenriVia.CO_TabelleModulo.DTO;
	using Nancy.Swagger;
	using Nancy.Swagger.Services;
	using WebApi.Shared;
	
	public class ValutaCOMetadataController : V1MetadataController<DTO.ValutaCODTO>
	{
		/// <summary>
		/// Hands the base a new ValutaCOController built with true, plus the injected catalogs and
		/// searcher.
		/// </summary>
		public ValutaCOMetadataController(ISwaggerModelCatalog modelCatalog, ISwaggerTagCatalog tagCatalog, IConnectionStringSearcher searcher)
			: base(new Controllers.ValutaCOController(true), modelCatalog, tagCatalog, searcher)
		{
		}
	}	
}
