namespace SolraDex.FenriVia.MG_TabelleModulo.Controllers
{
    using SolraDex.AlyCE.Services.Common;
    using SolraDex.AlyCE.Services.Controllers;

    //SolraDex.Alyante.CliForClassificazioniMG
    public class CliForClassificazioniMGController : V1Controller
    {
        /// <summary>
        /// This needs to be defined in order to allow auto route mapping.
        /// </summary>
        public CliForClassificazioniMGController()
        {
        }

        /// <summary>
        /// Lets a caller build the controller without configuring its routes; routes stay unset
        /// when the flag is true.
        /// </summary>
        internal CliForClassificazioniMGController(bool disableRoutingConfiguration)
            : base(disableRoutingConfiguration)
        {
        }
    }
}
