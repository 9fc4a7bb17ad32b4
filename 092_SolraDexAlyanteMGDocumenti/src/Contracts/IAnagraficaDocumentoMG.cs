namespace SolraDex.Alyante.MG_Documenti.Contracts
{
    /// <summary>
    /// A document type of the warehouse (MG36_DOCUMENTI), as the company's document settings see it.
    /// </summary>
    public interface IAnagraficaDocumentoMG
    {
    }

    /// <summary>
    /// The settings of a document type for one company (MG3G_DOCDITTA), with the document type
    /// they belong to.
    /// </summary>
    public interface IAnagraficaDocumentoDittaMG
    {
        IAnagraficaDocumentoMG Anagrafica { get; set; }
    }
}
