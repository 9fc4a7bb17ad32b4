/*
 * Describes a control that holds child control descriptors and handles active-item bindings for
 * it. Children are appended by Add, which rejects null, and enumerated in insertion order through
 * both the generic and non-generic enumerators. CreateBindingConfig and CreateDefaultValue handle
 * only ActiveItemPropertyBindingConfigDescriptor and pass any other binding to the
 * ControlDescriptor base.
 */
using System;
using System.Collections.Generic;
using SolraDex.AlyCE.UI.Common.Binders.Configs;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls.Panels;
using SolraDex.AlyCE.UI.Common.Descriptors.Bindings;
using SolraDex.AlyCE.UI.Common.Layouts;

namespace SolraDex.AlyCE.UI.Common.Descriptors.Base {

	/// <summary>
	/// 
	/// </summary>
	public abstract class ContainerControlDescriptor : ControlDescriptor, IEnumerable<ControlDescriptor> {
		/// <summary>
		/// 
		/// </summary>
		private readonly IList<ControlDescriptor> _controlDescriptors;

		/// <summary>
		/// 
		/// </summary>
		/// <param name="name"></param>
		protected ContainerControlDescriptor(string name)
			: base(name) {
			// Starts empty, so a new container enumerates no children.
			_controlDescriptors = new List<ControlDescriptor>();
		}

		/// <summary>
		/// 
		/// </summary>
		public ILayoutManager LayoutManager { get; set; }

		/// <summary>
		/// 
		/// </summary>
		/// <param name="binding"></param>
		/// <returns></returns>
		public override BaseBindingConfig CreateBindingConfig(BasePropertyBindingConfigDescriptor binding) {
			if (binding is ActiveItemPropertyBindingConfigDescriptor) {
				// Only the binding property is passed on; the descriptor's BindingMode is not
				// forwarded here.
				return new ActiveItemPropertyBindingConfig(binding.BindingProperty);
			}

			return base.CreateBindingConfig(binding);
		}

		/// <summary>
		/// 
		/// </summary>
		/// <param name="control"></param>
		/// <param name="binding"></param>
		public override void CreateDefaultValue(BaseControl control, BasePropertyBindingConfigDescriptor binding) {
			if (binding is ActiveItemPropertyBindingConfigDescriptor) {

				var noBindingValue = binding.NoBindingValue;

				// Riesco a convertire il valore prescelto di default?
				int init;
				// Parsing comes before the type check: "2" sets ActiveItem to 2, while null, empty
				// or "abc" throws ArgumentException even for a control that is not a
				// BaseActiveItemContainer.
				if (!int.TryParse(noBindingValue, out init)) {
					throw new ArgumentException(string.Format("Valore 'activeItem' non valido: '{0}'. Occorre specificare un valore Int32 valido.", noBindingValue));
				}

				// Any other control, or null, is left unchanged.
				if (control is BaseActiveItemContainer) {
					(control as BaseActiveItemContainer).ActiveItem = init;
				}
			} else {
				base.CreateDefaultValue(control, binding);
			}
		}

		#region Public Methods

		/// <summary>
		/// 
		/// </summary>
		/// <param name="controlDescriptor"></param>
		public void Add(ControlDescriptor controlDescriptor) {
			if (controlDescriptor == null) {
				throw new ArgumentNullException("controlDescriptor");
			}

			// Duplicates are not checked, so the same descriptor added twice is enumerated twice.
			_controlDescriptors.Add(controlDescriptor);
		}

		/// <summary>
		/// 
		/// </summary>
		/// <returns></returns>
		public IEnumerator<ControlDescriptor> GetEnumerator() {
			return _controlDescriptors.GetEnumerator();
		}

		System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() {
			return GetEnumerator();
		}

		#endregion
	}
}
