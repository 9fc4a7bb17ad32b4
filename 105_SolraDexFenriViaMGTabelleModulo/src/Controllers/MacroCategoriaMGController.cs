namespace SolraDex.FenriVia.MG_TabelleModulo.Controllers
{
    using SolraDex.AlyCE.Services.Common;
    using SolraDex.AlyCE.Services.Controllers;

    //SolraDex.Alyante.MacroCategoriaMG
    public class MacroCategoriaMGController : V1Controller
    {
        /// <summary>
        /// This needs to be defined in order to allow auto route mapping.
        /// </summary>
        public MacroCategoriaMGController()
        {
        }

        /// <summary>
        /// Lets a caller build the controller without configuring its routes.
        /// </summary>
        internal MacroCategoriaMGController(bool disableRoutingConfiguration)
            : base(disableRoutingConfiguration)
        {
        }
    }
}
