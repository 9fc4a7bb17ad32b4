using SolraDex.AlyCE.Biz;

namespace SolraDex.Alyante.FW_TabelleModulo
{
	/// <summary>
	/// Defines the public contract which all implementations of "PolyedroWSFW" biz must adhere to.
	/// </summary>
	public interface IPolyedroWSFWBiz : SolraDex.AlyCE.Biz.ITypedBiz<PolyedroWSFW, PolyedroWSFW.PolyedroWSFWKey, PolyedroWSFWSet>
	{
		/// <summary>
		/// Stores procId as the Polyedro procedure id.
		/// </summary>
		bool UpdatePolyedroProcedureId(int procId);
		/// <summary>
		/// PublishBaseConfiguration and ReadBaseConfiguration write and read the same
		/// PolyedroBaseConfiguration.
		/// </summary>
		bool PublishBaseConfiguration(PolyedroBaseConfiguration config);
		PolyedroBaseConfiguration ReadBaseConfiguration();
	}

}
