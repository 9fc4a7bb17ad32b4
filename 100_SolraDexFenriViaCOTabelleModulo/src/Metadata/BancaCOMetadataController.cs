/*
 * Swagger metadata for BancaCODTO; all describing behaviour is inherited from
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
	
	public class BancaCOMetadataController : V1MetadataController<DTO.BancaCODTO>
	{
		/// <summary>
		/// Hands the base a new BancaCOController built with true, plus the injected model catalog,
		/// tag catalog and connection string searcher.
		/// </summary>
		public BancaCOMetadataController(ISwaggerModelCatalog modelCatalog, ISwaggerTagCatalog tagCatalog, IConnectionStringSearcher searcher)
			: base(new Controllers.BancaCOController(true), modelCatalog, tagCatalog, searcher)
		{
		}
	}	
}
