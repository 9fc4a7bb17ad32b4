// The biz interfaces of CG_TabelleModulo beside IGruppoPdcCGBiz, which BizFactory resolves through
// the metadata to the classes of SolraDex.Alyante.Biz.CG_TabelleModulo.
namespace SolraDex.Alyante.CG_TabelleModulo
{
    using SolraDex.AlyCE.Biz;

    /// <summary>
    /// The biz of the ledger accounts (CG24_TABPDC).
    /// </summary>
    public interface IContoPdcCGBiz : ITypedBiz<ContoPdcCG, ContoPdcCG.ContoPdcCGKey, ContoPdcCGSet>
    {
    }

    /// <summary>
    /// The biz of the language descriptions of the CG tables.
    /// </summary>
    public interface IDescrizioneLinguaCGBiz : ITypedBiz<DescrizioneLinguaCG, DescrizioneLinguaCG.DescrizioneLinguaCGKey, DescrizioneLinguaCGSet>
    {
    }
}
