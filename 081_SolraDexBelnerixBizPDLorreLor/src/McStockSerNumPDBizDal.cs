using SolraDex.AlyCE.Biz;
using SolraDex.Alyante.PD_LorreLor;
using SolraDex.AlyCE.Dal;
using SolraDex.AlyCE.Dal.ExtensionProperty;
using SolraDex.AlyCE.Metadata;


namespace SolraDex.Alyante.Biz.PD_LorreLor {
	/// <summary>
	/// DAL per l'entità <see cref='SolraDex.Alyante.PD_LorreLor.McStockSerNumPD'/>.
	/// </summary>
	public class McStockSerNumPDBizDal : BaseDal<McStockSerNumPD, McStockSerNumPD.McStockSerNumPDKey, McStockSerNumPDSet> {

		/// <summary>
		/// Nome della biz letti dai metadati.
		/// </summary>
		protected override string MetaDataBizName { get { return "McStockSerNumPDBiz"; } }
	}
}
