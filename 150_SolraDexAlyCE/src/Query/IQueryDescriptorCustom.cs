using System.Text;

namespace SolraDex.AlyCE.Query
{
    /// <summary>
    /// Describes a query whose SQL text is supplied directly instead of built from nodes.
    /// </summary>
    public interface IQueryDescriptorCustom
    {
        /// <summary>
        /// Indica se la query è di tipo SqlCustom 
        /// </summary>
        bool IsCustomQuery { get; }
        /// <summary>
        /// Rappresenta il TestoSql della condizione 
        /// qualora questa abbia 3 nodi figli (Check + Sql + Execute) 
        /// </summary>
        StringBuilder SqlSelect { get; set;}
        /// <summary>
        /// Rappresenta la tabella radice
        /// </summary>
        [System.Obsolete("DA ANALIZZARE PRIMA DI USARE")]
        string RootSqlTable{get;set;}
    }
}
