using SolraDex.AlyCE.Biz;

namespace SolraDex.Alyante.FW_TabelleModulo
{
	/// <summary>
	/// Defines the public contract which all implementations of "MessaggioFW" biz must adhere to.
	/// </summary>
	public interface IMessaggioFWBiz : SolraDex.AlyCE.Biz.ITypedBiz<MessaggioFW, MessaggioFW.MessaggioFWKey, MessaggioFWSet>
	{
		/// <summary>
		/// Any failure text is returned through error.
		/// </summary>
		MessaggioFW SendMessage(MessageParam @params, out string error);
	}
}
