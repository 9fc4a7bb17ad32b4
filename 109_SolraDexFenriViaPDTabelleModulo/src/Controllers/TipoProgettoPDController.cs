/*
 * Exposes the TipoProgettoPD resource through V1Controller with no overrides. The internal
 * constructor forwards disableRoutingConfiguration, which TipoProgettoPDMetadataController sets to
 * true.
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

    public class TipoProgettoPDController : V1Controller
    {

        public TipoProgettoPDController() { }

        internal TipoProgettoPDController(bool disableRoutingConfiguration)
            : base(disableRoutingConfiguration) { }                
    }

#endregion
}
