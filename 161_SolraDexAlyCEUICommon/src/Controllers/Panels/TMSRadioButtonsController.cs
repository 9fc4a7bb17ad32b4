/*
 * Controller for a radio button group: it renders itself as a frame with the component's encoded
 * caption, and the buttons are added by BaseContainerController's child loop.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls.Panels;
using SolraDex.AlyCE.UI.Common.Messages;
using SolraDex.AlyCE.UI.Common.Programs;

namespace SolraDex.AlyCE.UI.Common.Controllers.Panels {
	
	//Component estesa
	public class TMSRadioButtonsController : BaseContainerController {

		public TMSRadioButtonsController( BaseComponent component, IMessageBroker broker ) : 
			base( component, broker ) {
		}

		protected override IEnumerable<VBRenderAction> CreateContainerAddParts() {
			var action = new VBRenderAction(Component.Id.ToString()) { Action = "add", Type = "frame" };
			AddDefaults(action);
			action.SetAttribute("Caption", Encode(Component.Caption));

			yield return action;
		}
	}
}
