namespace SolraDex.AlyCE.LongOperationEngine
{
    /// <summary>
    /// Format of the report output of a long operation (the engine collects PDF files).
    /// </summary>
    public enum ReportFormat
    {
        PDF = 0,
        CrystalReport = 1,
        Pdf = PDF
    }
}
