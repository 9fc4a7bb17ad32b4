using SolraDex.AlyCE.Biz;
using SolraDex.Alyante.PD_LorreLor;
using SolraDex.AlyCE.Dal;
using SolraDex.AlyCE.Dal.ExtensionProperty;
using SolraDex.AlyCE.Metadata;


namespace SolraDex.Alyante.Biz.PD_LorreLor {
	/// <summary>
	/// DAL per l'entità <see cref='SolraDex.Alyante.PD_LorreLor.McStockLotSerNumPD'/>.
	/// </summary>
	public class McStockLotSerNumPDBizDal : BaseDal<McStockLotSerNumPD, McStockLotSerNumPD.McStockLotSerNumPDKey, McStockLotSerNumPDSet> {

		/// <summary>
		/// Nome della biz letti dai metadati.
		/// </summary>
		protected override string MetaDataBizName { get { return "McStockLotSerNumPDBiz"; } }
	}
}
