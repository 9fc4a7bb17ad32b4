/*
 * Declares a V1Controller subclass with no overrides, so all its behaviour comes from the base
 * class.
 */
namespace SolraDex.FenriVia.MG_TabelleModulo.Controllers
{
    using Nancy;
    using SolraDex.AlyCE.Services.Common;
    using SolraDex.AlyCE.Services.Controllers;

    public class ClienteController : V1Controller
    {
        #region Constructors

        public ClienteController()
        {
        }

        #endregion Constructors
    }
}
