/*
 * Binds RigaSottoProgettoPD, its key type and its set type to BaseDal, and supplies the string
 * used as metadata biz name.
 */
namespace SolraDex.Alyante.Biz.PD_TabelleModulo
{
	using SolraDex.Alyante.PD_TabelleModulo;
	using SolraDex.AlyCE.Dal;

	public class RigaSottoProgettoPDBizDal : BaseDal<RigaSottoProgettoPD, RigaSottoProgettoPD.RigaSottoProgettoPDKey, RigaSottoProgettoPDSet>
	{
		protected override string MetaDataBizName { get { return "RigaSottoProgettoPDBiz"; } }
	}
}
