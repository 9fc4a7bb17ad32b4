/*
 * Binds BRIRENEXGrid.CellEditProperty to a source path, two-way unless a mode is given, with no
 * converter or validation rules.
 */
using System.Windows.Data;
using SolraDex.AlyCE.UI.Common.Components.Controls;

namespace SolraDex.AlyCE.UI.Common.Binders.Configs {
    public class GridlCellEditPropertyBindingConfig : BasePropertyBindingConfig {
        public GridlCellEditPropertyBindingConfig(string bindingPath)
            : this(bindingPath, BindingMode.TwoWay) {
        }
        public GridlCellEditPropertyBindingConfig(string bindingPath, BindingMode bindingMode)
            : base(BRIRENEXGrid.CellEditProperty, bindingPath, bindingMode) {
        }
    }
}
