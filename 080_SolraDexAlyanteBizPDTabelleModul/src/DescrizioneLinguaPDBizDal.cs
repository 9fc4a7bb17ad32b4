/*
 * Data access class for DescrizioneLinguaPD: BaseDal typed on entity, key and set, with the
 * metadata biz name overridden.
 */
namespace SolraDex.Alyante.Biz.PD_TabelleModulo
{
	using SolraDex.Alyante.PD_TabelleModulo;
	using SolraDex.AlyCE.Dal;

	public class DescrizioneLinguaPDBizDal : BaseDal<DescrizioneLinguaPD, DescrizioneLinguaPD.DescrizioneLinguaPDKey, DescrizioneLinguaPDSet>
	{
		protected override string MetaDataBizName { get { return "DescrizioneLinguaPDBiz"; } }
	}
}
