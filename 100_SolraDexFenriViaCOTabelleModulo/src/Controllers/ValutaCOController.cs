/*
 * Declares only constructors over V1Controller.
 */
namespace SolraDex.FenriVia.CO_TabelleModulo.Controllers
{
	using Nancy.ModelBinding;
	using SolraDex.AlyCE.Services.Controllers;

	public class ValutaCOController : V1Controller
	{
		public ValutaCOController()
			: base()
		{
		}

		/// <summary>
		/// The ValutaCO metadata controller builds one through here with true.
		/// </summary>
		internal ValutaCOController(bool disableRoutingConfiguration)
			: base(disableRoutingConfiguration)
		{
		}
	}
}
