/*
 * Binds CostiRiferimentoPD, its key type and its set type to BaseDal, and supplies the metadata
 * biz name string.
 */
namespace SolraDex.Alyante.Biz.PD_TabelleModulo
{
	using SolraDex.Alyante.PD_TabelleModulo;
	using SolraDex.AlyCE.Dal;

	public class CostiRiferimentoPDBizDal : BaseDal<CostiRiferimentoPD, CostiRiferimentoPD.CostiRiferimentoPDKey, CostiRiferimentoPDSet>
	{
		protected override string MetaDataBizName { get { return "CostiRiferimentoPDBiz"; } }
	}
}
