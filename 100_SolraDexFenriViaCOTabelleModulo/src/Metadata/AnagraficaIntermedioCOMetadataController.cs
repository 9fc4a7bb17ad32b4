/*
 * Swagger metadata for AnagraficaIntermedioCODTO; all describing behaviour is inherited from
 * V1MetadataController.
 */
namespace SolraDex.FenriVia.CO_TabelleModulo.Metadata
{
	using SolraDex.AlyCE.Services.Controllers;
	using SolraDex.AlyCE.Services.Controllers.Metadata;
	using DTO = SolraDex.FenriVia.CO_TabelleModulo.DTO;
	using Helpers = SolraDex.AlyCE.Common.Helpers;
	using Nancy.Swagger;
	using Nancy.Swagger.Services;
	using Swagger.ObjectModel;
	using SolraDex.AlyCE.Services.Common;
	using SolraDex.AlyCE.Services.Common.DTO;
	using WebApi.Shared;
	using Swagger.ObjectModel.Builders;
	
	public class AnagraficaIntermedioCOMetadataController : V1MetadataController<DTO.AnagraficaIntermedioCODTO>
	{
		/// <summary>
		/// Hands the base a new AnagraficaIntermedioCOController built with true, plus the injected
		/// model catalog, tag catalog and connection string searcher.
		/// </summary>
		public AnagraficaIntermedioCOMetadataController(ISwaggerModelCatalog modelCatalog, ISwaggerTagCatalog tagCatalog, IConnectionStringSearcher searcher)
			: base(new Controllers.AnagraficaIntermedioCOController(true), modelCatalog, tagCatalog, searcher)
		{
		}
	}	
}
