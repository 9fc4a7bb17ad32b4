/*
 * Empty V1Controller whose behaviour comes entirely from the base. The internal constructor
 * forwards disableRoutingConfiguration so the metadata controller can create it.
 */
using SolraDex.AlyCE.Services.Controllers;

namespace SolraDex.FenriVia.MG_WMSConnector.Controllers
{
	public class WMSCompanyConfigMGController : V1Controller
	{
		#region Constructors

		public WMSCompanyConfigMGController()
		{
		}

		internal WMSCompanyConfigMGController(bool disableRoutingConfiguration)
			: base(disableRoutingConfiguration)
		{
		}

		#endregion
	}
}
