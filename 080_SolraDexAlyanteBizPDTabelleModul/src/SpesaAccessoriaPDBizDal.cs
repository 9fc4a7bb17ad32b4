/*
 * Data access class for SpesaAccessoriaPD: BaseDal typed on entity, key and set, with only the
 * metadata biz name overridden.
 */
namespace SolraDex.Alyante.Biz.PD_TabelleModulo
{
	using SolraDex.Alyante.PD_TabelleModulo;
	using SolraDex.AlyCE.Dal;

	public class SpesaAccessoriaPDBizDal : BaseDal<SpesaAccessoriaPD, SpesaAccessoriaPD.SpesaAccessoriaPDKey, SpesaAccessoriaPDSet>
	{
		protected override string MetaDataBizName { get { return "SpesaAccessoriaPDBiz"; } }
	}
}
