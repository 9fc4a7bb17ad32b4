/*
 * Data access for QualificaPD over its key and set types, overriding just the metadata biz name.
 */
namespace SolraDex.Alyante.Biz.PD_TabelleModulo
{
	using SolraDex.Alyante.PD_TabelleModulo;
	using SolraDex.AlyCE.Dal;

	public class QualificaPDBizDal : BaseDal<QualificaPD, QualificaPD.QualificaPDKey, QualificaPDSet>
	{
		protected override string MetaDataBizName { get { return "QualificaPDBiz"; } }
	}
}
