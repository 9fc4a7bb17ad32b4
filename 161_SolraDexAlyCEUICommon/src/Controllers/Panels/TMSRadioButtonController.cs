/*
 * Controller for a single radio button: it renders the button with its encoded caption and
 * selected state, and on a click tells the parent container to select it.
 */
using System;
using System.Collections.Generic;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls.Panels;
using SolraDex.AlyCE.UI.Common.Messages;
using SolraDex.AlyCE.UI.Common.Programs;

namespace SolraDex.AlyCE.UI.Common.Controllers.Panels {
	
	//Component estesa
	public class TMSRadioButtonController : BaseSelectedItemContainerController {

		public TMSRadioButtonController( BaseComponent component, IMessageBroker broker ) : 
			base( component, broker ) {
		}

		protected override IEnumerable<VBRenderAction> InternalCreateAddParts() {
			var action = new VBRenderAction(Component.Id.ToString()) { Action = "add", Type = "radiobutton" };
			AddDefaults(action);
			action.SetAttribute("Caption", Encode(Component.Caption));

			var item = (BaseSelectedItem)Component;
			// A selected button is sent as -1, an unselected one as 0.
			action.SetAttribute("Value", item.Selected ? -1 : 0);

			yield return action;
		}

		protected override void ReceiveEvent(VBRenderAction vbr) {
			base.ReceiveEvent(vbr);
			// Base handling runs first; only Click events update the parent's SelectedItem.
			if (String.Equals("Click", vbr.Type))
				HandleParentSelectedItemValue();
		}

		public override void SendProperty(string key, object val) {
			//Il componente RadioButton non prevede il seguente valore quindi lo sovrascrivo a -1
			if (String.Equals("Selected", key))
			{
				// Selected becomes Value -1 when true; a false value sends nothing, and all other
				// keys pass through unchanged.
				if((bool)val){

				base.SendProperty("Value", -1);
				}

			}
			//Comportamento standard
			else base.SendProperty(key, val);

		}

	}
}
