/*
 * Internal config that binds BRIRENEXToolbarGrid.GridToolBarDataProperty to a source path, two-way
 * by default. The plain property base adds no converter and no rules.
 */
using System.Windows.Data;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid;

namespace SolraDex.AlyCE.UI.Common.Binders.Configs {
    internal class GridToolBarDataPropertyBindingConfig : BasePropertyBindingConfig {
        public GridToolBarDataPropertyBindingConfig(string bindingPath)
            : this(bindingPath, BindingMode.TwoWay) {
        }
        public GridToolBarDataPropertyBindingConfig(string bindingPath, BindingMode bindingMode)
            : base(BRIRENEXToolbarGrid.GridToolBarDataProperty, bindingPath, bindingMode) {
        }
    }
}
