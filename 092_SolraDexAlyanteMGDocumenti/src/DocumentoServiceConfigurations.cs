namespace SolraDex.Alyante.MG_Documenti
{
    /// <summary>
    /// What IDocumentoService.Initialize works on: the company, the document type code (MG36) and
    /// whether the long operations of the document type are managed (its IndStaperMg36 is 1).
    /// </summary>
    public class DocumentoServiceConfigurations
    {
        public DocumentoServiceConfigurations(long ditta, string codiceDocumento, bool manageLongOperation = false)
        {
            Ditta = ditta;
            CodiceDocumento = codiceDocumento;
            ManageLongOperation = manageLongOperation;
        }

        public long Ditta { get; private set; }

        public string CodiceDocumento { get; private set; }

        public bool ManageLongOperation { get; private set; }
    }
}
