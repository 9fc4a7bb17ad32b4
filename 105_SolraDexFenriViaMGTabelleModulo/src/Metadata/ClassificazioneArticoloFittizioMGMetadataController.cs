/*
 * Builds a V1MetadataController for ClassificazioneArticoloFittizioMGDTO. It wraps a new
 * ClassificazioneArticoloFittizioMGController and forwards the Swagger model catalog, tag catalog
 * and connection string searcher to the base.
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
		
	public class ClassificazioneArticoloFittizioMGMetadataController : V1MetadataController<ClassificazioneArticoloFittizioMGDTO>
	{
        /// <summary>
        /// This uses the controller's internal constructor with true, so this metadata controller
        /// and the inner controller must stay in the same assembly. One inner instance is created
        /// for each metadata controller.
        /// </summary>
        public ClassificazioneArticoloFittizioMGMetadataController(ISwaggerModelCatalog modelCatalog, ISwaggerTagCatalog tagCatalog, IConnectionStringSearcher searcher)
        : base(new ClassificazioneArticoloFittizioMGController(disableRoutingConfiguration:true), modelCatalog, tagCatalog, searcher)
        {
		}
    }
}
