// The biz interfaces of MG_Documenti, which BizFactory resolves through the metadata to the
// classes of SolraDex.Alyante.Biz.MG_Documenti.
namespace SolraDex.Alyante.MG_Documenti
{
    using SolraDex.AlyCE.Biz;
    using SolraDex.AlyCE.LongOperationEngine;

    /// <summary>
    /// The biz of the document types (MG36_DOCUMENTI).
    /// </summary>
    public interface IAnagraficaDocumentoMGBiz : ITypedBiz<AnagraficaDocumentoMG, AnagraficaDocumentoMG.AnagraficaDocumentoMGKey, AnagraficaDocumentoMGSet>, IBizReaderWithCache
    {
    }

    /// <summary>
    /// The biz of the document types of a company (MG3G_DOCDITTA).
    /// </summary>
    public interface IAnagraficaDocumentoDittaMGBiz : ITypedBiz<AnagraficaDocumentoDittaMG, AnagraficaDocumentoDittaMG.AnagraficaDocumentoDittaMGKey, AnagraficaDocumentoDittaMGSet>, IBizReaderWithCache
    {
    }

    /// <summary>
    /// The biz of the lot activation of the document types.
    /// </summary>
    public interface IAttivazioneLottiDocumentoMGBiz : ITypedBiz<AttivazioneLottiDocumentoMG, AttivazioneLottiDocumentoMG.AttivazioneLottiDocumentoMGKey, AttivazioneLottiDocumentoMGSet>, IBizReaderWithCache
    {
    }

    /// <summary>
    /// The biz of the descriptions of the document types in the other languages (MG0S_DESLINGUA).
    /// </summary>
    public interface IDescrizioneLinguaDocumentiMGBiz : ITypedBiz<DescrizioneLinguaDocumentiMG, DescrizioneLinguaDocumentiMG.DescrizioneLinguaDocumentiMGKey, DescrizioneLinguaDocumentiMGSet>, IBizReaderWithCache
    {
    }

    /// <summary>
    /// The long operation that exports a document as PDF into an output folder.
    /// </summary>
    public interface IExportPDFDocumentoLopMGBiz : ILongOperationBiz
    {
    }
}
