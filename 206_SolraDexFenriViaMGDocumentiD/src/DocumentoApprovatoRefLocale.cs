namespace SolraDex.FenriVia.MG_Documenti.DTO.Custom
{
    /// <summary>
    /// The reference of a document in the approval lookups, from which their parameters are mapped.
    /// </summary>
    public class DocumentoApprovatoRefLocale
    {
    }
}
