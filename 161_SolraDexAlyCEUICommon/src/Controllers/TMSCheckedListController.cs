/*
 * Extends the list box controller with per-item check marks. On creation the list part gets Style
 * 1, and each item gets a "chk" flag according to whether it is in the component's CheckedItems.
 * Client "CheckIndex" updates toggle the item at that index. SendToggleItem reports an item's
 * current checked state back to the client through an "itemcheck" execute.
 */
using System.Linq;
using Newtonsoft.Json.Linq;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Messages;
using SolraDex.AlyCE.UI.Common.Models;
using SolraDex.AlyCE.UI.Common.Programs;

namespace SolraDex.AlyCE.UI.Common.Controllers
{
    public class TMSCheckedListController : TMSListController
    {
        public TMSCheckedListController(BaseComponent component, IMessageBroker broker)
            : base(component, broker)
        {
        }

        protected override VBRenderAction CreateComponentAddPart()
        {
            VBRenderAction itemsPart = base.CreateComponentAddPart();
            // Style 1 replaces the Style 0 set by the list controller.
            itemsPart.SetAttribute("Style", 1);
            return itemsPart;
        }

        protected override JObject CreateItem(RangeValueItem item, int index)
        {
            JObject json = base.CreateItem(item, index);
            TMSCheckedList check = (TMSCheckedList)Component;
            RangeValuesList checkedItems = check.CheckedItems;
            if (checkedItems == null)
                throw new System.ArgumentException("'CheckedItems' property null");

            // Membership is tested with == against each entry of CheckedItems; chk is 1 when
            // found, else 0. A null CheckedItems throws.
            bool isChecked = checkedItems.Any(i => i == item);
            json.Add(new JProperty("chk", (isChecked ? 1 : 0)));

            return json;
        }

        protected override void ReceiveUpdate(VBRenderAction vbr)
        {
            // Base processing, including any "ListIndex" selection change, runs before check
            // toggles.
            base.ReceiveUpdate(vbr);

            foreach (string key in vbr.Keys())
            {
                if (string.Equals("CheckIndex", key))
                {
                    // Convert.ToInt32 throws on a non-numeric value, and an index with no item
                    // throws, unlike the base class, which logs and returns.
                    int index = System.Convert.ToInt32(vbr.GetAttribute("CheckIndex"));
                    TMSCheckedList myComp = (TMSCheckedList)Component;
                    RangeValueItem item = myComp.GetItemByIndex(index);
                    if (item == null)
                        throw new System.ArgumentException(string.Format("item '{0}' not found", index));
                    myComp.ToggleItem(item);
                }
            }
        }

        /// <summary>
        /// Reports the state as it is when called, e.g. an item at index 3 that is now checked
        /// sends item 3 with newval 1. A null CheckedItems throws.
        /// </summary>
        public void SendToggleItem(RangeValueItem item)
        {
            TMSCheckedList myComp = (TMSCheckedList)Component;
            RangeValuesList checkedItems = myComp.CheckedItems;
            if (checkedItems == null)
                throw new System.ArgumentException("'CheckedItems' property null");

            int index = myComp.GetIndexByValue(item);
            bool isChecked = checkedItems.Any(i => i == item);
            System.Collections.Generic.IDictionary<string, object> parms = 
                new System.Collections.Generic.Dictionary<string, object>();
            parms.Add("item", index);
            parms.Add("newval", (isChecked ? 1 : 0));
            SendExecute("itemcheck", parms);
        }
    }
}
