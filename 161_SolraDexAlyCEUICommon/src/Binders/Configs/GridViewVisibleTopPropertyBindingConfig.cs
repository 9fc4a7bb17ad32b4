/*
 * Internal config with the mode fixed to OneWayToSource, so BRIRENEXGrid.GridViewVisibleProperty
 * is only written back to the source path.
 */
using System.Windows.Data;
using SolraDex.AlyCE.UI.Common.Components.Controls;

namespace SolraDex.AlyCE.UI.Common.Binders.Configs {
    internal class GridViewVisibleTopPropertyBindingConfig : BasePropertyBindingConfig {
        internal GridViewVisibleTopPropertyBindingConfig(string bindingPath)
            : base(BRIRENEXGrid.GridViewVisibleProperty, bindingPath, BindingMode.OneWayToSource) {
        }
    }
}
