using System.Collections.Generic;

namespace SolraDex.AlyCE.Query
{
    public interface IQueryDescriptorClause
    {
        /// <summary>
        /// lista dei nodi connessi 
        /// </summary>
        IList<IQueryDescriptorClause> Children { get; }

        /// <summary>
        /// Tipologia di filtro 
        /// </summary>
        FilterType FilterType { get; set; }
        /// <summary>
        /// Read-only flag exposed by each clause; its meaning is set by the implementing class.
        /// </summary>
        bool Save { get; }
    }
}
