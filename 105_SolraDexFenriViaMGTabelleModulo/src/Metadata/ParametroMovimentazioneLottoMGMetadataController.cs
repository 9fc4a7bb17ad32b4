/*
 * Builds a V1MetadataController for ParametroMovimentazioneLottoMGDTO. It hands the base a new
 * ParametroMovimentazioneLottoMGController together with the injected Swagger catalogs and
 * connection string searcher.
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
		
	public class ParametroMovimentazioneLottoMGMetadataController : V1MetadataController<ParametroMovimentazioneLottoMGDTO>
	{
        /// <summary>
        /// The inner controller is created with disableRoutingConfiguration set to true through its
        /// internal constructor and passed as the base's first argument. It is not kept in a field
        /// of this class.
        /// </summary>
        public ParametroMovimentazioneLottoMGMetadataController(ISwaggerModelCatalog modelCatalog, ISwaggerTagCatalog tagCatalog, IConnectionStringSearcher searcher)
        : base(new ParametroMovimentazioneLottoMGController(disableRoutingConfiguration:true), modelCatalog, tagCatalog, searcher)
        {
		}
    }
}
