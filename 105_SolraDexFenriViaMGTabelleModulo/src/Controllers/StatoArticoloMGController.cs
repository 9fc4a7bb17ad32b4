/*
 * Declares a controller with no members beyond two constructors, so every behavior is inherited
 * from V1Controller.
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

    public class StatoArticoloMGController : V1Controller
    {
        public StatoArticoloMGController() : base()
        {

        }
        /// <summary>
        /// StatoArticoloMGMetadataController uses this overload with true, and the flag goes
        /// straight to the base constructor.
        /// </summary>
        internal StatoArticoloMGController(bool disableRoutingConfiguration) : base(disableRoutingConfiguration)
        {

        }
    }
}
