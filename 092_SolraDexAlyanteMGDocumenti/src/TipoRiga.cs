namespace SolraDex.Alyante.MG_Documenti
{
    /// <summary>
    /// The type of a document line (DO30_INDTIPORIGA): 0 is an item line with quantities and prices.
    /// </summary>
    public enum TipoRiga
    {
        Normale = 0,
        AnomaliaDocumenti = 1
    }

    /// <summary>
    /// How the commissions of a line are kept (DO30_INDPROVRIGA).
    /// </summary>
    public enum TipoRigaProvvigionale
    {
        /// <summary>The line has a commission row for each of its agents.</summary>
        Multiriga = 1
    }
}
