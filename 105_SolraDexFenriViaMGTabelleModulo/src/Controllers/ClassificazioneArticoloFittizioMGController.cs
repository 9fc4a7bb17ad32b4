/*
 * Declares an HTTP controller that adds no routes or members of its own. Everything it does comes
 * from V1Controller, and its two constructors only choose which base constructor runs.
 */
namespace SolraDex.FenriVia.MG_TabelleModulo.Controllers
{
    using SolraDex.FenriVia.MG_TabelleModulo.DTO;
    using SolraDex.FenriVia.MG_TabelleModulo.Managers;
    using SolraDex.AlyCE.Services.Controllers;
    using SolraDex.AlyCE.Services.Managers;
    using Nancy.Swagger;
    using Nancy.Swagger.Services;
    using Nancy;
    using Nancy.ModelBinding;
    using Swagger.ObjectModel;
    using WebApi.Shared;

    public class ClassificazioneArticoloFittizioMGController : V1Controller
    {
        public ClassificazioneArticoloFittizioMGController() : base()
        {

        }
        /// <summary>
        /// ClassificazioneArticoloFittizioMGMetadataController calls this constructor with true,
        /// and the flag is passed unchanged to V1Controller.
        /// </summary>
        internal ClassificazioneArticoloFittizioMGController(bool disableRoutingConfiguration) : base(disableRoutingConfiguration)
        {

        }
    }
}
