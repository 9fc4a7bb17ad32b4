namespace SolraDex.FenriVia.MG_TabelleModulo.Controllers
{
    using SolraDex.AlyCE.Services.Common;
    using SolraDex.AlyCE.Services.Controllers;

    //SolraDex.Alyante.MacroAreaMG
    public class MacroAreaMGController : V1Controller
    {
        /// <summary>
        /// This needs to be defined in order to allow auto route mapping.
        /// </summary>
        public MacroAreaMGController()
        {
        }

        /// <summary>
        /// Lets a caller build the controller without configuring its routes.
        /// </summary>
        internal MacroAreaMGController(bool disableRoutingConfiguration)
            : base(disableRoutingConfiguration)
        {
        }
    }
}
