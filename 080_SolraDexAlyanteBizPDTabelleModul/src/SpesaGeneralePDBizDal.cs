/*
 * Typed BaseDal for SpesaGeneralePD entities, keys and sets, whose only member returns the
 * metadata biz name.
 */
namespace SolraDex.Alyante.Biz.PD_TabelleModulo
{
	using SolraDex.Alyante.PD_TabelleModulo;
	using SolraDex.AlyCE.Dal;

	public class SpesaGeneralePDBizDal : BaseDal<SpesaGeneralePD, SpesaGeneralePD.SpesaGeneralePDKey, SpesaGeneralePDSet>
	{
		protected override string MetaDataBizName { get { return "SpesaGeneralePDBiz"; } }
	}
}
