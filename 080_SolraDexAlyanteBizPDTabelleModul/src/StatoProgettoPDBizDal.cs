/*
 * Data access for StatoProgettoPD over its key and set types, overriding nothing but the metadata
 * biz name.
 */
namespace SolraDex.Alyante.Biz.PD_TabelleModulo
{
	using SolraDex.Alyante.PD_TabelleModulo;
	using SolraDex.AlyCE.Dal;

	public class StatoProgettoPDBizDal : BaseDal<StatoProgettoPD, StatoProgettoPD.StatoProgettoPDKey, StatoProgettoPDSet>
	{
		protected override string MetaDataBizName { get { return "StatoProgettoPDBiz"; } }
	}
}
