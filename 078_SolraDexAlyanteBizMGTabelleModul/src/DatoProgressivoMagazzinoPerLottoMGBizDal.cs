/*
 * Specializes BaseDal for DatoProgressivoMagazzinoPerLottoMG with the entity's nested key type and
 * its set type, overriding only MetaDataBizName, which returns the same fixed literal on every
 * call.
 */
namespace SolraDex.Alyante.Biz.MG_TabelleModulo
{
    using SolraDex.Alyante.MG_TabelleModulo;
    using SolraDex.AlyCE.Common;
    using SolraDex.AlyCE.Common.Authentication;
    using SolraDex.AlyCE.Dal;

    public class DatoProgressivoMagazzinoPerLottoMGBizDal : BaseDal<DatoProgressivoMagazzinoPerLottoMG, DatoProgressivoMagazzinoPerLottoMG.DatoProgressivoMagazzinoPerLottoMGKey, DatoProgressivoMagazzinoPerLottoMGSet>
    {
        protected override string MetaDataBizName
        {
            get
            {
                return "DatoProgressivoMagazzinoPerLottoMGBiz";
            }
        }
    }
}
