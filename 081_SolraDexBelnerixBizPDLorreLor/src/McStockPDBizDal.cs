using SolraDex.AlyCE.Biz;
using SolraDex.Alyante.PD_LorreLor;
using SolraDex.AlyCE.Dal;
using SolraDex.AlyCE.Dal.ExtensionProperty;
using SolraDex.AlyCE.Metadata;


namespace SolraDex.Alyante.Biz.PD_LorreLor {
	/// <summary>
	/// DAL per l'entità <see cref='SolraDex.Alyante.PD_LorreLor.McStockPD'/>.
	/// </summary>
	public class McStockPDBizDal : BaseDal<McStockPD, McStockPD.McStockPDKey, McStockPDSet> {

		/// <summary>
		/// Nome della biz letti dai metadati.
		/// </summary>
		protected override string MetaDataBizName { get { return "McStockPDBiz"; } }
	}
}
