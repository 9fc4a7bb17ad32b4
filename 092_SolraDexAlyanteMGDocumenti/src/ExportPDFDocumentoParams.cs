namespace SolraDex.Alyante.MG_Documenti
{
    /// <summary>
    /// What IExportPDFDocumentoService.Execute exports: the report (its title), the company and the
    /// registration number of the document.
    /// </summary>
    public class ExportPDFDocumentoParams
    {
        public ExportPDFDocumentoParams(string reportName, int ditta, string numreg)
        {
            ReportName = reportName;
            Ditta = ditta;
            Numreg = numreg;
        }

        public string ReportName { get; private set; }

        public int Ditta { get; private set; }

        public string Numreg { get; private set; }

        public override string ToString()
        {
            return string.Format("ReportName={0}, Ditta={1}, Numreg={2}", ReportName, Ditta, Numreg);
        }
    }
}
