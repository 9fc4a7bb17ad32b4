namespace SolraDex.AlyCE.Query
{
    /// <summary>
    /// Ordinamento dei nodi per presentazione
    /// </summary>
    public enum OrderTypes
    {
        /// <summary>
        /// Nessun ordinamento 
        /// </summary>
        None = 0,
        /// <summary>
        /// Ordinamento crescente su un campo DataTable
        /// </summary>
        Asc = 1,
        /// <summary>
        /// Ordinamento Decrescente su un campo DataTable        
        /// </summary>
        Desc = 2,
        Ascending = Asc,
        AscendingOrder = Asc,
        Descending = Desc,
        ByDescending = Desc,
        No = None,
        NoOrder = None
    }
}
