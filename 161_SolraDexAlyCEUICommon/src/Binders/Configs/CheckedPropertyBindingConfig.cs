/*
 * Binds BRIRENEXCheckBox.CheckedProperty two-way unless a mode is given. Each call to
 * CreateConverter returns a new ValueToCheckedConverter, so numeric source values become checked
 * states.
 */
using System.Windows.Data;
using SolraDex.AlyCE.UI.Common.Binders.Converters;
using SolraDex.AlyCE.UI.Common.Components.Controls;

namespace SolraDex.AlyCE.UI.Common.Binders.Configs {
    public class CheckedPropertyBindingConfig : BasePropertyBindingConfig {
        public CheckedPropertyBindingConfig(string bindingPath)
            : base(BRIRENEXCheckBox.CheckedProperty, bindingPath) {
        }
        public CheckedPropertyBindingConfig(string bindingPath, BindingMode bindingMode)
            : base(BRIRENEXCheckBox.CheckedProperty, bindingPath, bindingMode) {
        }

        public override IValueConverter CreateConverter() {
            return new ValueToCheckedConverter();
        }
    }
}
