/*
 * Internal config that binds BRIRENEXGrid.RowVisibleTopProperty to a source path, always two-way,
 * with no converter or validation rules.
 */
using System.Windows.Data;
using SolraDex.AlyCE.UI.Common.Components.Controls;

namespace SolraDex.AlyCE.UI.Common.Binders.Configs {
    internal class GridRowVisibleTopPropertyBindingConfig : BasePropertyBindingConfig {
        internal GridRowVisibleTopPropertyBindingConfig(string bindingPath)
            : base(BRIRENEXGrid.RowVisibleTopProperty, bindingPath, BindingMode.TwoWay) {
        }
    }
}
