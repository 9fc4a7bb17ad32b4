/*
 * Data access counterpart of TipoProgettoPDBiz, over the same entity, key and set types and the
 * same metadata name.
 */
namespace SolraDex.Alyante.Biz.PD_TabelleModulo
{
	using SolraDex.Alyante.PD_TabelleModulo;
	using SolraDex.AlyCE.Dal;

	public class TipoProgettoPDBizDal : BaseDal<TipoProgettoPD, TipoProgettoPD.TipoProgettoPDKey, TipoProgettoPDSet>
	{
		protected override string MetaDataBizName { get { return "TipoProgettoPDBiz"; } }
	}
}
