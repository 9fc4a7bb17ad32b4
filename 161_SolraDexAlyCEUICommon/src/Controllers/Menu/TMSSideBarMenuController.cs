/*
 * Renders a grouped side-bar menu and keeps its selection in sync with the client. The add part
 * declares a Click operation, and a data query answers with an update carrying the grouped item
 * list. Clicks are mapped from the client's flat row index back to an item index. A SelectedItem
 * change resends the whole Items list instead of the bare property.
 */
namespace SolraDex.AlyCE.UI.Common.Controllers.Menu
{
    using System.Collections.Generic;
    using System.Linq;
    using Components;
    using Components.Controls;
    using Components.Controls.Menu;
    using Components.Controls.Panels;
    using Messages;
    using Newtonsoft.Json.Linq;
    using Programs;


    public class TMSSideBarMenuController : BaseController
    {
        public TMSSideBarMenuController(BaseComponent component, IMessageBroker broker) : base(component, broker)
        {
        }

        protected override IEnumerable<VBRenderAction> InternalCreateAddParts()
        {
            var control = new VBRenderAction(Component.Id.ToString())
            {
                Action = "add",
                Type = "sidebar"
            };

            AddDefaults(control);
            control.SetAttribute("ops", new[] {"Click"});
            yield return control;
        }

        protected override void HandleQueryData(VBRenderAction vbr)
        {
            // The base handling runs first; the grouped Items are then pushed as an "upd" action
            // in a separate message.
            base.HandleQueryData(vbr);

            var action = new VBRenderAction(Component.Id.ToString())
            {
                Action = "upd"
            };

            action.SetAttribute("Items", CreateGroupedItems());
            var triPartite = CreateMessage();
            triPartite.AddPart("update_action", action);
            Broker.SendMessage(triPartite);
        }

        private JArray CreateGroupedItems()
        {
            var menu = (TMSSideBarMenu) Component;
            var menuItems = menu.MenuItems;
            var selectedItem = menu.SelectedItem;
            return CreateGroupedItems(menuItems, selectedItem);
        }

        protected override void ReceiveEvent(VBRenderAction vbr)
        {
            if (!Equals("Click", vbr.Type))
            {
                return;
            }

            if (!MessageShouldBeHandled)
            {
                if (Logger.IsDebugEnabled())
                {
                    Logger.Debug("ReceiveEvent '{0}' ignored", vbr.Type);
                }

                return;
            }

            // ListIndex is one-based and counts one header row per group, and the loop below
            // removes those rows. Take groups A (2 items) and B (1 item), giving rows 1 A, 2 A1, 3
            // A2, 4 B, 5 B1. Clicking row 5 gives 4, becomes 3 at A and matches nothing, then
            // becomes 2 at B. That matches curr 2, so SelectedItem is 2. Clicking header row 4
            // matches nothing and changes nothing.
            var clickIndex = vbr.GetAttribute("ListIndex");
            var selectedItem = System.Convert.ToInt32(clickIndex);
            selectedItem -= 1;

            var menu = (TMSSideBarMenu) Component;
            // Items are counted in grouped order, with groups ordered by the first appearance of
            // their GroupName.
            var grouping = menu.MenuItems.Cast<ISideBarItem>().GroupBy(i => i.GroupName);
            var curr = 0;

            foreach (var xGroup in grouping)
            {
                selectedItem--;
                if (xGroup.Select(item => curr++ == selectedItem).Any(b => b))
                {
                    menu.SelectedItem = selectedItem;
                    return;
                }
            }
        }

        public override void SendProperty(string key, object val)
        {
            if (Equals("SelectedItem", key))
            {
                // The new selection is carried inside the regenerated Items list, and val is not
                // used.
                var selectedItems = CreateGroupedItems();
                base.SendProperty("Items", selectedItems);
            }
            else
            {
                base.SendProperty(key, val);
            }
        }
    }
}
