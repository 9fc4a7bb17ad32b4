/*
 * Describes a radio-button group that reuses the frame and container descriptor chain but creates
 * a TMSRadioButtons control and adds support for selected-item-container bindings.
 */
using SolraDex.AlyCE.UI.Common.Binders.Configs;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls.Panels;
using SolraDex.AlyCE.UI.Common.Descriptors.Bindings;
using SolraDex.AlyCE.UI.Common.Layouts;

namespace SolraDex.AlyCE.UI.Common.Descriptors.Panels {

	/// <summary>
	/// 
	/// </summary>
	public class TMSRadioButtonsDescriptor : TMSFrameDescriptor {
		/// <summary>
		/// 
		/// </summary>
		/// <param name="name">The name.</param>
		public TMSRadioButtonsDescriptor(string name)
			: base(name) {
		}

		/// <summary>
		/// 
		/// </summary>
		/// <returns></returns>
		public override BaseControl CreateControl() {
			// Only Caption is copied onto the new control before Init; the inherited HasBorder
			// property is not applied here.
			return Init(new TMSRadioButtons { Caption = Caption });
		}

		/// <summary>
		/// 
		/// </summary>
		/// <param name="binding">The binding.</param>
		/// <returns></returns>
		public override BaseBindingConfig CreateBindingConfig(BasePropertyBindingConfigDescriptor binding) {
			// Checked before delegating, so any other binding, including active-item ones, is
			// resolved by the container base.
			if (binding is SelectedItemContainerPropertyBindingConfigDescriptor) {
				return new SelectedItemContainerPropertyBindingConfig(binding.BindingProperty);
			}

			return base.CreateBindingConfig(binding);
		}
	}
}
