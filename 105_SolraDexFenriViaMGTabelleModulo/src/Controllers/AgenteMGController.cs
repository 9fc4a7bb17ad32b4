namespace SolraDex.FenriVia.MG_TabelleModulo.Controllers
{
    using SolraDex.AlyCE.Services.Common;
    using SolraDex.AlyCE.Services.Controllers;

    //SolraDex.Alyante.AgenteMG_
    public class AgenteMGController : V1Controller
    {
        /// <summary>
        /// This needs to be defined in order to allow auto route mapping.
        /// </summary>
        public AgenteMGController()
        {
        }

        /// <summary>
        /// Lets a caller build the controller without configuring its routes.
        /// </summary>
        internal AgenteMGController(bool disableRoutingConfiguration)
            : base(disableRoutingConfiguration)
        {
        }
    }
}
