/*
 * Data access for DipendentePD, typed on entity, key and set, overriding only the metadata biz
 * name.
 */
namespace SolraDex.Alyante.Biz.PD_TabelleModulo
{
	using SolraDex.Alyante.PD_TabelleModulo;
	using SolraDex.AlyCE.Dal;

	public class DipendentePDBizDal : BaseDal<DipendentePD, DipendentePD.DipendentePDKey, DipendentePDSet>
	{
		protected override string MetaDataBizName { get { return "DipendentePDBiz"; } }
	}
}
