/*
 * Binds BaseComponent.EnabledProperty to a source path, one-way by default, and the rule-based
 * base class converts and validates the values as bool.
 */
using System.Windows.Data;
using SolraDex.AlyCE.UI.Common.Components;

namespace SolraDex.AlyCE.UI.Common.Binders.Configs {
    public class EnabledPropertyBindingConfig : BasePropertyWithRuleBindingConfig {
        public EnabledPropertyBindingConfig(string bindingPath)
            : this(bindingPath, BindingMode.OneWay) {
        }
        public EnabledPropertyBindingConfig(string bindingPath, BindingMode bindingMode)
            : base(BaseComponent.EnabledProperty, bindingPath, bindingMode, typeof(bool)) {
        }
    }
}
