/*
 * Declares a controller whose body is only constructors, so all routing and request handling comes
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

    public class ParametroMovimentazioneLottoMGController : V1Controller
    {
        public ParametroMovimentazioneLottoMGController() : base()
        {

        }
        /// <summary>
        /// ParametroMovimentazioneLottoMGMetadataController calls this overload with
        /// disableRoutingConfiguration set to true. Being internal, it can be called only from this
        /// assembly.
        /// </summary>
        internal ParametroMovimentazioneLottoMGController(bool disableRoutingConfiguration) : base(disableRoutingConfiguration)
        {

        }
    }
}
