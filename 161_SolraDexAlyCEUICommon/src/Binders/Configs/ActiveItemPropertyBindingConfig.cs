/*
 * Binds BaseActiveItemContainer.ActiveItemProperty to a source path, and the base class converts
 * and validates the values as int. Without an explicit mode the binding is two-way.
 */
using System.Windows.Data;
using SolraDex.AlyCE.UI.Common.Components.Controls.Panels;

namespace SolraDex.AlyCE.UI.Common.Binders.Configs {
    public class ActiveItemPropertyBindingConfig : BasePropertyWithRuleBindingConfig {
        public ActiveItemPropertyBindingConfig(string bindingPath)
            : this(bindingPath, BindingMode.TwoWay) {
        }
        public ActiveItemPropertyBindingConfig(string bindingPath, BindingMode bindingMode)
            : base(BaseActiveItemContainer.ActiveItemProperty, bindingPath, bindingMode, typeof(int)) {
        }
    }
}
