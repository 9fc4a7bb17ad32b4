/*
 * Binds BRIRENEXLabel.BackColorProperty to a source path. The constructor chain fills in one-way
 * mode and the string type, which the base class uses to build its converter and validation rule.
 * Either default can be overridden through the longer overloads.
 */
using System;
using System.Windows.Data;
using SolraDex.AlyCE.UI.Common.Components.Controls;

namespace SolraDex.AlyCE.UI.Common.Binders.Configs {
    public class BackColorPropertyBindingConfig : BasePropertyWithRuleBindingConfig {
        public BackColorPropertyBindingConfig(string bindingPath)
            : this(bindingPath, BindingMode.OneWay) {
        }
        public BackColorPropertyBindingConfig(string bindingPath, BindingMode bindingMode)
            : this(bindingPath, bindingMode, typeof(string)) {
        }
        public BackColorPropertyBindingConfig(string bindingPath, BindingMode bindingMode, Type bindingType)
            : base(BRIRENEXLabel.BackColorProperty, bindingPath, bindingMode, bindingType) {
        }
    }
}
