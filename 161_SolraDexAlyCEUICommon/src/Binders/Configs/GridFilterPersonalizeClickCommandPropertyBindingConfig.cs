/*
 * Binds BRIRENEXGrid.FilterPersonalizeClickCommandProperty to the named execute action with no
 * can-execute function. The base config's Enabled tracking then depends on the command's own
 * CanExecute.
 */
using System.Windows;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;

namespace SolraDex.AlyCE.UI.Common.Binders.Configs {
    public class GridFilterPersonalizeClickCommandPropertyBindingConfig : BaseCommandPropertyBindingConfig {
        public GridFilterPersonalizeClickCommandPropertyBindingConfig(
            string  executeAction
        )
            : base(BRIRENEXGrid.FilterPersonalizeClickCommandProperty, executeAction, null) {
        }
    }
}
