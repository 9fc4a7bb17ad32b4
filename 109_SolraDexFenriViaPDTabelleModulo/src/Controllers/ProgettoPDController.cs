/*
 * Exposes the ProgettoPD resource through V1Controller; its only behaviour of its own is a fixed
 * resource name.
 */
using SolraDex.AlyCE.Services.Controllers;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Controllers.Helpers;
using SolraDex.FenriVia.PD_TabelleModulo.DTO;
using Nancy;
using WebApi.Shared;
using SolraDex.AlyCE.Services.Common.DTO;
using SolraDex.AlyCE.Services.Common.EntityLoaders;
using SolraDex.AlyCE.Services.Managers;
using SolraDex.AlyCE.DomainModel;


namespace SolraDex.FenriVia.PD_TabelleModulo.Controllers
{
#region TABELLA

    public class ProgettoPDController : V1Controller
    {
        
        /// <summary>
        /// Returns Progetto in place of the base value, the same string that ProgettoPDManager
        /// gives as its ResourceName.
        /// </summary>
        public override string ResourceName {
            get {
                return "Progetto";
            }
        }

        public ProgettoPDController() { }

        internal ProgettoPDController(bool disableRoutingConfiguration)
            : base(disableRoutingConfiguration) { }                
    }

#endregion
}
