/*
 * BaseDal subclass for NodoPD whose only member supplies the metadata biz name.
 */
namespace SolraDex.Alyante.Biz.PD_TabelleModulo
{
	using SolraDex.Alyante.PD_TabelleModulo;
	using SolraDex.AlyCE.Dal;

	public class NodoPDBizDal : BaseDal<NodoPD, NodoPD.NodoPDKey, NodoPDSet>
	{
		protected override string MetaDataBizName { get { return "NodoPDBiz"; } }
	}
}
