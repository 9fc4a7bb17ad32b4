using SolraDex.AlyCE.Dal;
using SolraDex.AlyCE.Query;
using SolraDex.AlyCE.UI.Common.Components.Controls;

namespace SolraDex.AlyCE.UI.Components {
    /// <summary>
    /// Supplies filter information for item lookups.
    /// </summary>
    interface IArticoloProvider : IHasFilterInfo {
        bool CercaSoloInMG66 { get; set; }
        /// <summary>
        /// Customer or supplier code used to narrow the item search.
        /// </summary>
        int CodCliFor { get; set; }
        int TipoCF { get; set; }
        void StartCliForLookup();
        
        /// <summary>
        /// Determina se il controller corrente è in insert mode
        /// </summary>
        bool IsInInsert {get;}
    }
}
