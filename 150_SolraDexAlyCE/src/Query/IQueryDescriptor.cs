namespace SolraDex.AlyCE.Query
{
    /// <summary>
    /// Minimal query description: execution mode plus the columns to select.
    /// </summary>
    public interface IQueryDescriptor
    {
        /// <summary>
        /// Tipo di Query 
        /// </summary>
        QueryDataType QueryDataType { get; set; }
        /// <summary>
        /// Lista dei campi da estrarre nella query (la dove presenti 
        /// questi avranno l'attributo SaveValue a true) 
        /// </summary>
        QueryDescriptorSelectList SelectList { get; }
    
    }
}
