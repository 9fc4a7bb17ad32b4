/*
 * Manager for WMSCompanyConfigMGDTO that relies entirely on BaseManager. Its only customization is
 * the root entity name, which is exposed both as an internal constant and through RootEntityName.
 */
using SolraDex.AlyCE.Services.Managers;
using SolraDex.FenriVia.MG_WMSConnector.DTO;
using SolraDex.FenriVia.MG_WMSConnector.Profiles;

namespace SolraDex.FenriVia.MG_WMSConnector.Managers
{
	public class WMSCompanyConfigMGManager : BaseManager<WMSCompanyConfigMGDTO>
	{
		#region Constants

		internal const string ManagerRootEntityName = "WMSCompanyConfigMG";

		#endregion

		#region Properties

		public override string RootEntityName => ManagerRootEntityName;

		#endregion

		#region Constructors

		public WMSCompanyConfigMGManager()
		{
		}

		#endregion
	}
}
