/*
 * Binds BRIRENEXGrid.FilterResetCommandProperty to the named execute action. No can-execute
 * function name is given, so only the required action name is checked.
 */
using System.Windows;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;

namespace SolraDex.AlyCE.UI.Common.Binders.Configs {
    public class GridFilterResetCommandPropertyBindingConfig : BaseCommandPropertyBindingConfig {
        public GridFilterResetCommandPropertyBindingConfig(
            string  executeAction
        )
            : base(BRIRENEXGrid.FilterResetCommandProperty, executeAction, null) {
        }
    }
}
