/*
 * Internal config whose mode is fixed to OneWayToSource, so BRIRENEXGrid.RowTotalProperty is only
 * ever pushed from the grid to the source path.
 */
using System.Windows.Data;
using SolraDex.AlyCE.UI.Common.Components.Controls;

namespace SolraDex.AlyCE.UI.Common.Binders.Configs {
    internal class GridRowTotalPropertyBindingConfig : BasePropertyBindingConfig {
        internal GridRowTotalPropertyBindingConfig(string bindingPath)
            : base(BRIRENEXGrid.RowTotalProperty, bindingPath, BindingMode.OneWayToSource) {
        }
    }
}
