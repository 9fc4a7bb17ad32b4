/*
 * Specializes BaseDal for CliForContoCorrenteMG, its nested key type and its set type; the only
 * added behaviour is the MetaDataBizName override, which returns a fixed literal name.
 */
namespace SolraDex.Alyante.Biz.MG_TabelleModulo
{
    using SolraDex.Alyante.MG_TabelleModulo;
    using SolraDex.AlyCE.Common;
    using SolraDex.AlyCE.Common.Authentication;
    using SolraDex.AlyCE.Dal;

    public class CliForContoCorrenteMGBizDal : BaseDal<CliForContoCorrenteMG, CliForContoCorrenteMG.CliForContoCorrenteMGKey, CliForContoCorrenteMGSet>
    {
        protected override string MetaDataBizName
        {
            get
            {
                return "CliForContoCorrenteMGBiz";
            }
        }
    }
}
