/*
 * Controller for splitter containers that renders its own part as a windowless frame with default
 * attributes. Its children are added through BaseContainerController's child loop, which attaches
 * child actions that have no parent to this frame.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls.Panels;
using SolraDex.AlyCE.UI.Common.Messages;
using SolraDex.AlyCE.UI.Common.Programs;
using SolraDex.AlyCE.UI.Common.Controllers.Panels;

namespace SolraDex.AlyCE.UI.Common.Controllers.Panels {

	public class TMSSplitterContainerController : BaseContainerController {
		public TMSSplitterContainerController(BaseComponent component, IMessageBroker broker)
			: base (component, broker)
		{
		}

		protected override IEnumerable<VBRenderAction> CreateContainerAddParts()
		{
			var action = new VBRenderAction(Component.Id.ToString()) { Action = "add", Type = "frame" };
			AddDefaults(action);
			AddWindowlessAttributes(action);
			yield return action;
		}


	}
}
