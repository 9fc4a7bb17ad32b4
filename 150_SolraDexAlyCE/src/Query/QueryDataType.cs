using System.Linq;

namespace SolraDex.AlyCE.Query
{
    /// <summary>
    /// Execution mode; the two custom SQL modes differ only in how columns in the SQL text are
    /// named.
    /// </summary>
    public enum QueryDataType
    {
        /// <summary>
        /// Standard Query execution
        /// </summary>
        Standard = 0,
        /// <summary>
        /// Query execution in memory
        /// </summary>
        DataInMemory = 1,
        /// <summary>
        /// Query execution from custom sql text using Table.Field Alias
        /// </summary>
        SqlCustomWithAlias = 2,  
        /// <summary>
        /// Query execution from custom sql text using Field Alias
        /// </summary>
        SqlCustomWithColumnName = 3,  
        /// <summary>
        /// No type chosen: standard execution
        /// </summary>
        None = Standard,
        InMemory = DataInMemory
    }

}
