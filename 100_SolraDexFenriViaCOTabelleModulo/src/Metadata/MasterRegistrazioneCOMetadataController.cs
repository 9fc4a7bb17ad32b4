/*
 * Swagger metadata for MasterRegistrazioneCODTO; all describing behaviour is inherited from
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
	
	public class MasterRegistrazioneCOMetadataController : V1MetadataController<DTO.MasterRegistrazioneCODTO>
	{
		/// <summary>
		/// Hands the base a new MasterRegistrazioneCOController built with true, plus the injected
		/// model catalog, tag catalog and connection string searcher.
		/// </summary>
		public MasterRegistrazioneCOMetadataController(ISwaggerModelCatalog modelCatalog, ISwaggerTagCatalog tagCatalog, IConnectionStringSearcher searcher)
			: base(new Controllers.MasterRegistrazioneCOController(true), modelCatalog, tagCatalog, searcher)
		{
		}
	}	
}
