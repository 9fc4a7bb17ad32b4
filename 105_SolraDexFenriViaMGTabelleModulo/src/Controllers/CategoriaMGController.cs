namespace SolraDex.FenriVia.MG_TabelleModulo.Controllers
{
    using SolraDex.AlyCE.Services.Common;
    using SolraDex.AlyCE.Services.Controllers;

    //SolraDex.Alyante.CategoriaMG
    public class CategoriaMGController : V1Controller
    {
        /// <summary>
        /// This needs to be defined in order to allow auto route mapping.
        /// </summary>
        public CategoriaMGController()
        {
        }

        /// <summary>
        /// Lets a caller build the controller without configuring its routes.
        /// </summary>
        internal CategoriaMGController(bool disableRoutingConfiguration)
            : base(disableRoutingConfiguration)
        {
        }
    }
}
