/*
 * BaseDal subclass for SquadraPD whose only member supplies the metadata biz name.
 */
namespace SolraDex.Alyante.Biz.PD_TabelleModulo
{
	using SolraDex.Alyante.PD_TabelleModulo;
	using SolraDex.AlyCE.Dal;

	public class SquadraPDBizDal : BaseDal<SquadraPD, SquadraPD.SquadraPDKey, SquadraPDSet>
	{
		protected override string MetaDataBizName { get { return "SquadraPDBiz"; } }
	}
}
