namespace SolraDex.Alyante.Biz.CG_TabelleModulo
{
    using SolraDex.AlyCE.Dal;
    using SolraDex.Alyante.CG_TabelleModulo;

    public class GruppoPdcCGBizDal : BaseDal<GruppoPdcCG, GruppoPdcCG.GruppoPdcCGKey, GruppoPdcCGSet>
    {
        /// <summary>
        /// Gets the logical name of the biz, as defined in the metadata repository.
        /// </summary>
        protected override string MetaDataBizName
        {
            // Must match GruppoPdcCGBiz.Informations.BizName for the metadata lookup.
            get { return "GruppoPdcCGBiz"; }
        }
    }
}
