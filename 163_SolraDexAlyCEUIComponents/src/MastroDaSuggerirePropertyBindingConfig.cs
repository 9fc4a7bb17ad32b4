/*
 * Configures a one-way, string-typed binding from the given path to the TMSDefConto
 * MastroDaSuggerire property through the rule-capable base configuration.
 */
using System.Windows.Data;
using SolraDex.AlyCE.UI.Common.Binders.Configs;

namespace SolraDex.AlyCE.UI.Components {
    
    public class MastroDaSuggerirePropertyBindingConfig : BasePropertyWithRuleBindingConfig {

        public MastroDaSuggerirePropertyBindingConfig(string bindingPath)
            : base(TMSDefConto.MastroDaSuggerireProperty, bindingPath, BindingMode.OneWay, typeof(string)) {
        }

    }
    
}
