/*
 * Typed BaseDal for ProgettoPD entities, keys and sets; it overrides only the metadata biz name.
 */
namespace SolraDex.Alyante.Biz.PD_TabelleModulo
{
	using SolraDex.Alyante.PD_TabelleModulo;
	using SolraDex.AlyCE.Dal;

	public class ProgettoPDBizDal : BaseDal<ProgettoPD, ProgettoPD.ProgettoPDKey, ProgettoPDSet>
	{
		protected override string MetaDataBizName { get { return "ProgettoPDBiz"; } }
	}
}
