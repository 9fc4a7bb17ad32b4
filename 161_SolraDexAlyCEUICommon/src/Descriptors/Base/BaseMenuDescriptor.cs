using System;
using SolraDex.AlyCE.UI.Common.Binders.Configs;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls.Menu;
using SolraDex.AlyCE.UI.Common.Descriptors.Bindings;

namespace SolraDex.AlyCE.UI.Common.Descriptors.Base {

	/// <summary>
	/// 
	/// </summary>
	public abstract class BaseMenuDescriptor : ContainerControlDescriptor {
		/// <summary>
		/// 
		/// </summary>
		/// <param name="name"></param>
		protected BaseMenuDescriptor(string name)
			: base(name) {
		}

		/// <summary>
		/// 
		/// </summary>
		/// <param name="binding"></param>
		/// <returns></returns>
		public override BaseBindingConfig CreateBindingConfig(BasePropertyBindingConfigDescriptor binding) {
			// Menus catch active-item bindings before ContainerControlDescriptor does, so they get
			// the menu-specific config instead of the generic one.
			if (binding is ActiveItemPropertyBindingConfigDescriptor) {
				return new ActiveMenuItemPropertyBindingConfig(binding.BindingProperty, binding.BindingMode);
			}

			return base.CreateBindingConfig(binding);
		}

		/// <summary>
		/// 
		/// </summary>
		/// <param name="control"></param>
		/// <param name="binding"></param>
		public override void CreateDefaultValue(BaseControl control, BasePropertyBindingConfigDescriptor binding) {
			var menuControl = control as BaseMenuWithSelectedItem;
			var noBindingValue = binding.NoBindingValue;

			// Only active-item bindings are handled here; everything else, including a null or
			// non-menu control, goes to the base.
			if (binding is ActiveItemPropertyBindingConfigDescriptor && menuControl != null) {
				// Riesco a convertire il valore prescelto di default?
				int init;
				// The default must parse as Int32; an empty or missing value throws instead of
				// silently selecting item zero.
				if (!int.TryParse(noBindingValue, out init)) {
					throw new ArgumentException(string.Format("Valore 'activeItem' non valido: '{0}'. Occorre specificare un valore Int32 valido.", noBindingValue));
				}

				menuControl.SelectedItem = init;
			} else {
				base.CreateDefaultValue(control, binding);
			}
		}
	}
}
