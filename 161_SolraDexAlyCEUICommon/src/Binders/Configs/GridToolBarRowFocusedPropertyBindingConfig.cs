/*
 * Internal config that binds BRIRENEXToolbarGrid.ToolBarRowFocusedProperty to a source path. The
 * one-argument constructor defaults to two-way, and no converter or validation rules are added, so
 * values pass unchanged.
 */
using System.Windows;
using System.Windows.Data;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid;

namespace SolraDex.AlyCE.UI.Common.Binders.Configs {
    internal class GridToolBarRowFocusedPropertyBindingConfig : BasePropertyBindingConfig {
        public GridToolBarRowFocusedPropertyBindingConfig(string bindingPath)
            : this(bindingPath, BindingMode.TwoWay) {
        }
        public GridToolBarRowFocusedPropertyBindingConfig(string bindingPath, BindingMode bindingMode)
            : base(BRIRENEXToolbarGrid.ToolBarRowFocusedProperty, bindingPath, bindingMode) {
        }
    }
}
