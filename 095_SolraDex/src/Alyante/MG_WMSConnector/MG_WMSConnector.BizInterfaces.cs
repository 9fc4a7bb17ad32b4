// The biz interfaces of MG_WMSConnector, which BizFactory resolves through the metadata to the
// classes of SolraDex.Alyante.Biz.MG_WMSConnector.
namespace SolraDex.Alyante.MG_WMSConnector
{
	using SolraDex.AlyCE.Biz;

	/// <summary>
	/// The biz of the per-company WMS configuration (WM00_CONFIG).
	/// </summary>
	public interface IWMSCompanyConfigMGBiz : ITypedBiz<WMSCompanyConfigMG, WMSCompanyConfigMG.WMSCompanyConfigMGKey, WMSCompanyConfigMGSet>
	{
	}

	/// <summary>
	/// The biz of the warehouses handled by the WMS (WM01_DEPOSITIWMS).
	/// </summary>
	public interface IWMSStorageConfigMGBiz : ITypedBiz<WMSStorageConfigMG, WMSStorageConfigMG.WMSStorageConfigMGKey, WMSStorageConfigMGSet>
	{
	}
}
