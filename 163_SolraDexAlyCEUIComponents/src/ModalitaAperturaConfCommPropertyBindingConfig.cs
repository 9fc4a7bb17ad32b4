/*
 * Configures a one-way binding from the given path to the TMSArticolo ModalitaAperturaConfComm
 * property, typed as EnumModalitaAperturaConfComm, through the rule-capable base configuration.
 * The one-argument constructor chains to the two-argument one with BindingMode.OneWay.
 */
using System.Windows.Data;
using SolraDex.AlyCE.UI.Common.Binders.Configs;
using static SolraDex.AlyCE.UI.Common.Messages.ConfCommInfo;

namespace SolraDex.AlyCE.UI.Components {

	public class ModalitaAperturaConfCommPropertyBindingConfig : BasePropertyWithRuleBindingConfig {

		public ModalitaAperturaConfCommPropertyBindingConfig(string bindingPath, BindingMode bindingMode)
			: base(TMSArticolo.ModalitaAperturaConfCommProperty, bindingPath, BindingMode.OneWay, typeof(EnumModalitaAperturaConfComm)) {
		}

		public ModalitaAperturaConfCommPropertyBindingConfig(string bindingPath)
			: this(bindingPath, BindingMode.OneWay) {
		}

	}

}
