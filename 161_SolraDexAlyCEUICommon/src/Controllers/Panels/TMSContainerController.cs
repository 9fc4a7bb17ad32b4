/*
 * Container controller whose own client representation is one windowless frame action with the
 * default attributes; child actions are added by the inherited container path.
 */
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls.Panels;
using SolraDex.AlyCE.UI.Common.Messages;
using SolraDex.AlyCE.UI.Common.Programs;
using System.Collections.Generic;

namespace SolraDex.AlyCE.UI.Common.Controllers.Panels {

	public class TMSContainerController: BaseItemsContainerController {

		public TMSContainerController(BaseComponent component, IMessageBroker broker)
			:base(component, broker)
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
