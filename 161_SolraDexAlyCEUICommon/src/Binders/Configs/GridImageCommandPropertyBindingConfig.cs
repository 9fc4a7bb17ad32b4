/*
 * Binds BRIRENEXGrid.ImageCommandProperty to the named execute action and passes null for the
 * can-execute function. The action name must not be empty.
 */
using System.Windows;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;

namespace SolraDex.AlyCE.UI.Common.Binders.Configs {
    public class GridImageCommandPropertyBindingConfig : BaseCommandPropertyBindingConfig {
        public GridImageCommandPropertyBindingConfig(
            string  executeAction
        )
            : base(BRIRENEXGrid.ImageCommandProperty, executeAction, null) {
        }
    }
}
