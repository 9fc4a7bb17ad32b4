/*
 * Binds the ActiveCurrentSideBarItemProperty of BRIRENEXSideBarSplitterContainer to a source path,
 * and the base class converts and validates the values as int. The one-argument constructor makes
 * the binding two-way.
 */
using System.Windows.Data;
using SolraDex.AlyCE.UI.Common.Components.Controls.Panels;

namespace SolraDex.AlyCE.UI.Common.Binders.Configs {
    public class ActiveCurrentSideBarItemPropertyBindingConfig : BasePropertyWithRuleBindingConfig {
        public ActiveCurrentSideBarItemPropertyBindingConfig(string bindingPath)
            : this(bindingPath, BindingMode.TwoWay) {
        }
        public ActiveCurrentSideBarItemPropertyBindingConfig(string bindingPath, BindingMode bindingMode)
            : base(BRIRENEXSideBarSplitterContainer.ActiveCurrentSideBarItemProperty, bindingPath, bindingMode, typeof(int)) {
        }
    }
}
