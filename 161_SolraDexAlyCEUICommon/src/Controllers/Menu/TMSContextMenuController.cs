/*
 * Shows a context menu on the client and records which item was picked. Show flattens the menu
 * tree into a depth-first list of JSON item objects, numbered from 1 with Parent links. It sends
 * that list in a "showmenu" command. When any item at any depth is an operation, the command also
 * asks for "100.ListIndex". A picked index arrives either as a "100" event or as an update
 * carrying a ListIndex key, and both paths store it in the menu's SelectedItem.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Newtonsoft.Json.Linq;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Messages;
using SolraDex.AlyCE.UI.Common.Programs;
using SolraDex.AlyCE.UI.Common.Components.Controls.Menu;



namespace SolraDex.AlyCE.UI.Common.Controllers.Menu
{
    public class TMSContextMenuController : BaseController,IContextMenuController
    {
        /// <summary>
        /// Running item counter shared by every recursive CreateMenuItems call. Show resets it to
        /// 0, so the first item gets index 1.
        /// </summary>
        private int _currentIndex; 
        public TMSContextMenuController(BaseComponent component, IMessageBroker broker)
            : base(component, broker)
		{
            // Flags the component as present on the client before anything is sent.
            if (component is IWithClientRepresentation)
            {
                ((IWithClientRepresentation)component).ExistsOnClient = true;
            }
		}
        protected override bool CanHandleShortcuts
        {
            get
            {
                return true;
            }
        }
        protected override IEnumerable<VBRenderAction> InternalCreateAddParts()
        {
            // No parts are sent at creation. The menu reaches the client only through the showmenu
            // command in Show.
            return EmptyPartsArray;
        }
        public void Show()
        {
            TMSContextMenu menu=(TMSContextMenu)Component;
            _currentIndex = 0;
            
            // ToArray runs the lazy iterator once, right after the reset. Numbering lives in the
            // field, so a second enumeration would keep counting upward.
            var items = CreateMenuItems(menu, _currentIndex).ToArray(); 
            
            var parameters = new JArray();

            foreach (var item in items)
            {
                parameters.Add(item);
            }

            var allParameters = new Dictionary<string,object>();
            allParameters.Add("align", true);
            allParameters.Add("parameters", parameters);

            if (HasItemsWithOperations(menu))
            {
                // Added only when some item, nested or not, is an operation.
                allParameters.Add("ops", new[] { "100.ListIndex" });
            }

            SendExecute("showmenu", allParameters);
        }
        /// <summary>
        /// Depth-first search that stops at the first operation item found in this menu or any
        /// submenu.
        /// </summary>
        private bool HasItemsWithOperations(BaseMenu menu)
        {
            if (menu == null)
            {
                throw new ArgumentNullException("menu");
            }
            foreach (var item in menu.MenuItems)
            {
                var supportsOperation = item as ISupportsOperation;
                if (supportsOperation != null && supportsOperation.IsOperation)
                {
                    return true;
                }
                var baseMenu = item as BaseMenu;
                if (baseMenu != null && HasItemsWithOperations(baseMenu))
                {
                    return true;
                }
            }
            return false;
        }
        /// <summary>
        /// Yields each item, then its submenu's items right after it. For top-level A, B (with C
        /// and D) and E, the indexes are A=1, B=2, C=3, D=4 and E=5, with C and D getting Parent 2.
        /// Top-level items have parent 0 and get no Parent property.
        /// </summary>
        private IEnumerable<JObject> CreateMenuItems(BaseMenu menu,int parent)
        {
            if (menu == null)
            {
                throw new ArgumentNullException("menu");
            }
            foreach (IMenuItem item in menu.MenuItems)
            {
                JObject itemElement = new JObject();

                itemElement.Add(new JProperty("Index",++_currentIndex));
                itemElement.Add(new JProperty("Enabled", item.ItemEnabled));
                itemElement.Add(new JProperty("Visible", item.ItemVisible));
                itemElement.Add(new JProperty("Caption", Encode(item.Caption)));

                // Checked is written only when true.
                var checkedItem = item as ICheckedMenuItem;
                if (checkedItem != null && checkedItem.Checked)
                {
                    var checkedProperty = new JProperty("Checked", checkedItem.Checked);
                    itemElement.Add(checkedProperty);
                }

                if (parent>0)
                {
                    itemElement.Add(new JProperty("Parent", parent));
                }
                
                yield return (itemElement);

                var baseMenu = item as BaseMenu;
                if (baseMenu != null)
                {
                    // Right after B's yield the counter still holds B's index, so it becomes the
                    // Parent of B's children.
                    var baseMenuItems = CreateMenuItems(baseMenu, _currentIndex);
                    foreach (var baseItem in baseMenuItems)
                    {
                        yield return (baseItem);
                    }
                }
            }
        }
        protected override void ReceiveEvent(VBRenderAction vbr)
        {
            base.ReceiveEvent(vbr);
            // Type "100" with control "ListIndex" carries the chosen index in "p".
            if (String.Equals("100", vbr.Type))
            {
                var controlName = (string) vbr.GetAttribute("c");
                if (String.Equals("ListIndex", controlName))
                {
                    int itemIndex = Convert.ToInt32(vbr.GetAttribute("p"));
                    ((TMSContextMenu) Component).SelectedItem = itemIndex;
                }
            }
        }
        protected override void ReceiveUpdate(VBRenderAction vbr)
        {
            base.ReceiveUpdate(vbr);

            // An update may carry several keys; only ListIndex changes the selection.
            foreach (var key in vbr.Keys())
            {
                if (String.Equals("ListIndex", key))
                {
                    int i = Convert.ToInt32(vbr.GetAttribute("ListIndex"));
                    ((TMSContextMenu)Component).SelectedItem = i;
                }
            }
        }
    }
}
