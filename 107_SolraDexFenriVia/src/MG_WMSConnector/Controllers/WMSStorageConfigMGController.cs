/*
 * Empty V1Controller whose behaviour comes entirely from the base. The internal constructor
 * forwards disableRoutingConfiguration so the metadata controller can create it.
 */
using SolraDex.AlyCE.Services.Controllers;

namespace SolraDex.FenriVia.MG_WMSConnector.Controllers
{
	public class WMSStorageConfigMGController : V1Controller
	{
		#region Constructors

		public WMSStorageConfigMGController()
		{
		}

		internal WMSStorageConfigMGController(bool disableRoutingConfiguration)
			: base(disableRoutingConfiguration)
		{
		}

		#endregion
	}
}
