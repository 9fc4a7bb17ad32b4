/*
 * Business class for DescrizioneLinguaCG entities that adds nothing to BaseBiz beyond its biz
 * name. The constructor's compile-error Obsolete attribute forces creation through BizFactory.
 */
namespace SolraDex.Alyante.Biz.CG_TabelleModulo
{
    using System;

    using SolraDex.AlyCE.Biz;
    using SolraDex.Alyante.CG_TabelleModulo;

    public class DescrizioneLinguaCGBiz : BaseBiz<DescrizioneLinguaCG, DescrizioneLinguaCG.DescrizioneLinguaCGKey, DescrizioneLinguaCGSet>, IDescrizioneLinguaCGBiz
    {
        [Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
        public DescrizioneLinguaCGBiz()
        {
        }

        protected override string MetaDataBizName
        {
            get
            {
                return Informations.BizName;
            }
        }

        public static class Informations
        {
            public const string BizName = "DescrizioneLinguaCGBiz";
        }
    }
}
