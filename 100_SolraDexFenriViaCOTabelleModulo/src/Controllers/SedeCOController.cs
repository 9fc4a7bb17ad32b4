/*
 * Declares only constructors over V1Controller.
 */
namespace SolraDex.FenriVia.CO_TabelleModulo.Controllers
{
	using Nancy.ModelBinding;
	using SolraDex.AlyCE.Services.Controllers;

	public class SedeCOController : V1Controller
	{
		public SedeCOController()
			: base()
		{
		}

		/// <summary>
		/// The SedeCO metadata controller builds one through here with true.
		/// </summary>
		internal SedeCOController(bool disableRoutingConfiguration)
			: base(disableRoutingConfiguration)
		{
		}
	}
}
