/*
 * Adds nothing to BaseRegistration; the constructor is empty.
 */
using SolraDex.AlyCE.Services.Managers.IoC;

namespace SolraDex.FenriVia.MG_WMSConnector.Managers
{
	public class Registration : BaseRegistration
	{
		#region Constructors

		public Registration()
		{
		}

		#endregion
	}
}
