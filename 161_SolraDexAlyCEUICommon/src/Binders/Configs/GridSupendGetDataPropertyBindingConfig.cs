/*
 * Binds BRIRENEXGrid.SuspendGetDataProperty to a source path, two-way unless another mode is
 * passed. Values pass through without conversion or validation, because the class uses the plain
 * property base.
 */
using System.Windows.Data;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;

namespace SolraDex.AlyCE.UI.Common.Binders.Configs {
    public class GridSupendGetDataPropertyBindingConfig : BasePropertyBindingConfig {
        public GridSupendGetDataPropertyBindingConfig(string bindingPath)
            : this(bindingPath, BindingMode.TwoWay) {
        }
        public GridSupendGetDataPropertyBindingConfig(string bindingPath, BindingMode bindingMode)
            : base(BRIRENEXGrid.SuspendGetDataProperty, bindingPath, bindingMode) {
        }
    }
}
