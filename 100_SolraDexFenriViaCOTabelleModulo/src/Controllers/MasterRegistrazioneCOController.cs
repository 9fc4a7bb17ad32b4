/*
 * Declares nothing beyond two constructors, so all behaviour comes from V1Controller.
 */
namespace SolraDex.FenriVia.CO_TabelleModulo.Controllers
{
	using Nancy.ModelBinding;
	using SolraDex.AlyCE.Services.Controllers;

	public class MasterRegistrazioneCOController : V1Controller
	{
		public MasterRegistrazioneCOController()
			: base()
		{
		}

		/// <summary>
		/// Its metadata controller builds one through here with true, and the flag goes unchanged
		/// to the base.
		/// </summary>
		internal MasterRegistrazioneCOController(bool disableRoutingConfiguration)
			: base(disableRoutingConfiguration)
		{
		}
	}
}
