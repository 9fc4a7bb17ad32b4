/*
 * Base for controllers of selectable children; on request it makes the parent container select the
 * current component by its position among the parent's controls.
 */
using System;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Messages;
using SolraDex.AlyCE.UI.Common.Programs;
using SolraDex.AlyCE.UI.Common.Components.Controls.Panels;

namespace SolraDex.AlyCE.UI.Common.Controllers.Panels {
	//Component estesa
	public abstract class BaseSelectedItemContainerController : BaseController {
		
		protected BaseSelectedItemContainerController( BaseComponent component, IMessageBroker broker) :
			base( component, broker) {
		}

		/// <summary>
		/// Throws ArgumentException if the host cannot resolve the parent. Otherwise SelectedItem
		/// becomes this component's zero-based position, so the third control gives 2, and it stays
		/// unchanged if the component is not found.
		/// </summary>
		protected void HandleParentSelectedItemValue() {
			BaseComponent parentComponent;
			if (!Component.Host.TryGetComponent(Component.Parent, out parentComponent))
				throw new ArgumentException(String.Format("parent component not found: {0}", Component.Parent));
			int index = 0;
			var parentPanel = (BaseSelectedItemContainer)parentComponent;
			foreach (var control in parentPanel.GetControls()) {
				if (Component.Equals(control)) {
					parentPanel.SelectedItem = index;
					return;
				}
				index++;
			}
		}

	}

}
