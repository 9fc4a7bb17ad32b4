/*
 * Binds BRIRENEXCheckedList.CheckedItemsProperty to a source path, one-way by default. It adds no
 * converter or validation rules, because it derives from the plain property base.
 */
using System.Windows.Data;
using SolraDex.AlyCE.UI.Common.Components.Controls;

namespace SolraDex.AlyCE.UI.Common.Binders.Configs {
    public class CheckedItemsPropertyBindingConfig : BasePropertyBindingConfig {
        public CheckedItemsPropertyBindingConfig(string bindingPath)
            : this(bindingPath, BindingMode.OneWay) {
        }
        public CheckedItemsPropertyBindingConfig(string bindingPath, BindingMode bindingMode)
            : base(BRIRENEXCheckedList.CheckedItemsProperty, bindingPath, bindingMode) {
        }
    }
}
