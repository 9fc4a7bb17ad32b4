/*
 * Specializes the generic BaseDal for CommessaPD records, keys and sets, naming its metadata biz.
 */
namespace SolraDex.Alyante.Biz.PD_TabelleModulo
{
	using SolraDex.Alyante.PD_TabelleModulo;
	using SolraDex.AlyCE.Dal;

	public class CommessaPDBizDal : BaseDal<CommessaPD, CommessaPD.CommessaPDKey, CommessaPDSet>
	{
		protected override string MetaDataBizName { get { return "CommessaPDBiz"; } }
	}
}
