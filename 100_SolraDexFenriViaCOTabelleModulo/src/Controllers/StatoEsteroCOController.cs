/*
 * Declares only constructors over V1Controller.
 */
namespace SolraDex.FenriVia.CO_TabelleModulo.Controllers
{
	using Nancy.ModelBinding;
	using SolraDex.AlyCE.Services.Controllers;

	public class StatoEsteroCOController : V1Controller
	{
		public StatoEsteroCOController()
			: base()
		{
		}

		/// <summary>
		/// The StatoEsteroCO metadata controller builds one through here with true.
		/// </summary>
		internal StatoEsteroCOController(bool disableRoutingConfiguration)
			: base(disableRoutingConfiguration)
		{
		}
	}
}
