namespace SolraDex.FenriVia.MG_TabelleModulo.Controllers
{
    using SolraDex.AlyCE.Services.Common;
    using SolraDex.AlyCE.Services.Controllers;

    //SolraDex.Alyante.MarcaMG
    public class MarcaMGController : V1Controller
    {
        /// <summary>
        /// This needs to be defined in order to allow auto route mapping.
        /// </summary>
        public MarcaMGController()
        {
        }

        internal MarcaMGController(bool disableRoutingConfiguration)
            : base(disableRoutingConfiguration)
        {
        }

        /// <summary>
        /// Read-only: no insert, update or delete is declared for this resource.
        /// </summary>
        public override RequestContext Capabilities
        {
            get
            {
                return RequestContext.Get | RequestContext.List | RequestContext.Search | RequestContext.Lookup;
            }
        }
    }
}
