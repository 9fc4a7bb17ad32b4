/*
 * Adds a customer/supplier handling flag and the customer and supplier mastro codes to filter
 * info.
 */
using SolraDex.AlyCE.Query;
using SolraDex.AlyCE.UI.Common.Components.Controls;

namespace SolraDex.AlyCE.UI.Components {
    internal interface IDefContoProvider : IHasFilterInfo {
        bool GestisciCliFor { get; }
        string CodiceMastroCliente { get; }
        string CodiceMastroFornitore { get; }

    }
}
