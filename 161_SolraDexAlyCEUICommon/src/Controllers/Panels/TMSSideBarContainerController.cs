/*
 * Controller for a sidebar container that renders a sidebar accepting Click events. It answers
 * data queries and ActiveItem changes by sending the whole grouped item list, and maps a clicked
 * list index back to an item: a menu item is run, while any other item becomes the container's
 * ActiveItem. Width is pinned to 100 both at creation and in the computed layout data.
 */
using SolraDex.AlyCE.UI.Common.Controllers.Panels;
using SolraDex.AlyCE.UI.Common.Messages;
using Newtonsoft.Json.Linq;
using Newtonsoft.Json;
using System.Collections.Generic;
using SolraDex.AlyCE.UI.Common.Programs;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Shared.Messages;
using SolraDex.AlyCE.UI.Common.Components.Controls.Panels;
using System.Linq;
using SolraDex.AlyCE.UI.Common.Components.Controls.Menu;

namespace SolraDex.AlyCE.UI.Common.Controllers.Panels {

	public class TMSSideBarContainerController : BaseItemsContainerController {
		public TMSSideBarContainerController(BaseComponent component, IMessageBroker broker)
			: base (component, broker)
		{
		}

		protected override IEnumerable<VBRenderAction> CreateContainerAddParts()
		{
			var action = new VBRenderAction(Component.Id.ToString()) { Action = "add", Type = "sidebar" };
			AddDefaults(action);

			action.SetAttribute("Width", 100); //default, abbiamo il ridimensionamento

			action.SetAttribute("ops", new[] { "Click" });

			yield return action;

		}


		protected override void HandleQueryData(VBRenderAction vbr)
		{
			base.HandleQueryData(vbr);
			var action = new VBRenderAction(Component.Id.ToString()) { Action = "upd", };
			action.SetAttribute("Items", CreateGroupedItems());
			var msg = CreateMessage();
			msg.AddPart("update_action", action);
			Broker.SendMessage(msg);

		}

		private JArray CreateGroupedItems()
		{
			var container = (TMSSideBarContainer) Component;
			var items = container.GetControls().Cast<IItem>();
			var activeItem = container.ActiveItem;
			return CreateGroupedItems(items, activeItem);
		}

		/// <summary>
		/// base.ReceiveEvent is never called here, and events other than Click are dropped.
		/// </summary>
		protected override void ReceiveEvent(VBRenderAction vbr) {

			if (!string.Equals(vbr.Type, "Click")) {
				return;
			}

			if( !MessageShouldBeHandled) {
				if( Logger.IsDebugEnabled())
					Logger.Debug( "ReceiveEvent '{0}' ignored", vbr.Type);
				return;
			} 

			var index = vbr.GetAttribute("ListIndex"); //Proveniente dal client JS

			int activeItemIndex = System.Convert.ToInt32(index);

			// The client index is taken as 1-based, and one more is subtracted for each group
			// entered, while curr counts items across all groups. With groups A{a0,a1} and B{b0},
			// ListIndex 5 gives 4, then 3 in A (curr reaches 2 with no match), then 2 in B, where
			// b0 matches at curr 2.
			activeItemIndex -= 1;

			var container = (TMSSideBarContainer)Component;

			var res = container.GetControls().Cast<ISideBarItem>().GroupBy(i => i.GroupName);

			int curr = 0;
			foreach (var group in res) {

				activeItemIndex--;

				// SingleOrDefault runs the predicate over the whole group, so curr advances by the
				// group's size even when nothing matches.
				var currControl = group.SingleOrDefault(i => curr++ == activeItemIndex);

				if (currControl != null) {
					if (currControl is IMenuItem menu) {
						menu.Exec();
					}
					else {
						// ActiveItem receives the item's position counted across all groups.
						container.ActiveItem = activeItemIndex;
					}

					return;
				}
			}
		}

		public override void SendProperty(string key, object val) {
			//Il componente richiede che lo aggiorni cosi'
			if (string.Equals("ActiveItem", key)) {
				// ActiveItem is not sent as itself; the full Items list is rebuilt and sent
				// instead.
				base.SendProperty("Items", CreateGroupedItems());
			}else 
				base.SendProperty(key, val);
		}

		protected override IEnumerable<VBRenderAction> InternalComputeLayoutDataUpdates() {
			// The updates are listed first so that the Width change is made on the same object
			// that is returned.
			var items = base.InternalComputeLayoutDataUpdates().ToList();
			var first = items.FirstOrDefault();
			if (first != null) {
				first.SetAttribute("Width", 100);
			}
			return items;
		}
	}
}
