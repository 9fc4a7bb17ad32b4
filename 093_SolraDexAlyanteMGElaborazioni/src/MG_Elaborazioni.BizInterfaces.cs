// The biz interface of MG_Elaborazioni, which BizFactory resolves through the metadata to the
// class of SolraDex.Alyante.Biz.MG_Elaborazioni.
namespace SolraDex.Alyante.MG_Elaborazioni
{
    using SolraDex.AlyCE.Biz;

    /// <summary>
    /// The biz of the document-flow headers (the rows that SPMG_FLUSDOCBR leaves in its temp table).
    /// </summary>
    public interface IFlussoGraficoTestateMGBiz : ITypedBiz<FlussoGraficoTestateMG, FlussoGraficoTestateMG.FlussoGraficoTestateMGKey, FlussoGraficoTestateMGSet>
    {
    }
}
