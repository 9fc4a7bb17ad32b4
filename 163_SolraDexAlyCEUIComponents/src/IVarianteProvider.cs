using SolraDex.AlyCE.UI.Common.Components.Controls.Grid;
using SolraDex.AlyCE.UI.Common.Controllers;
using SolraDex.AlyCE.UI.Common.Components.Controls;

namespace SolraDex.AlyCE.UI.Components {   
    /// <summary>
    /// Supplies filter information for variant lookups of the item given by CodiceArticolo.
    /// </summary>
    interface IVarianteProvider : IHasFilterInfo {
        string CodiceArticolo { get; }
        
        /// <summary>
        /// Determina se il controller corrente è in insert mode
        /// </summary>
        bool IsInInsert {get;}
    }
}
