using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Query;
using SolraDex.AlyCE.UI.Common.Components.Controls;

namespace SolraDex.AlyCE.UI.Components {
    /// <summary>
    /// Supplies filter information for account lookups tied to a COIN.
    /// </summary>
    internal interface IContoCoinProvider : IHasFilterInfo  {
        /// <summary>
        /// Ritorna il codice del pdc associato al COIN
        /// </summary>
        decimal CodicePdc { get; }
        /// <summary>
        /// Search filters applied to the lookup.
        /// </summary>
        SearchNode SearchFilters { get; }
        
    }
}
