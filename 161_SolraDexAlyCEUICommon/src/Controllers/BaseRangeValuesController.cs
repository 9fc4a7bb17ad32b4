/*
 * Turns a list-style control's range values and selection into client render actions, and maps
 * client index updates back to the selected item. On creation the complex part from the base class
 * comes first, then one items part with the encoded item list and the selected index. Incoming
 * "ListIndex" updates are parsed and resolved to an item by position. Outgoing selection or list
 * changes are translated to index-based properties; a list change also resends the selection,
 * because its index may have moved. Subclasses supply the concrete add part and may extend each
 * item's JSON.
 */
using System.Collections.Generic;
using System.Diagnostics;
using Newtonsoft.Json.Linq;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Messages;
using SolraDex.AlyCE.UI.Common.Models;
using SolraDex.AlyCE.UI.Common.Programs;
using SolraDex.AlyCE.UI.Shared.Messages;

namespace SolraDex.AlyCE.UI.Common.Controllers
{
    /// <summary>
    /// base controller for range values, like ComboBox, ListBox and CheckedListBox
    /// </summary>
    public abstract class BaseRangeValuesController : BaseWithComplexController
    {

        protected BaseRangeValuesController(BaseComponent component, IMessageBroker broker)
            : base(component, broker)
        {
        }

        /// <summary>
        /// Base parts are yielded first so the complex container exists before the control that
        /// names it as parent. The items part then gets the default attributes, the "Lists" array
        /// and "ListIndex".
        /// </summary>
        protected override IEnumerable<VBRenderAction> InternalCreateAddParts()
        {
            foreach (VBRenderAction vbr in base.InternalCreateAddParts())
                yield return vbr;

            VBRenderAction itemsPart = CreateComponentAddPart();
            AddDefaults(itemsPart);

            BaseRangeValuesControl component = (BaseRangeValuesControl)Component;

            //send items list
            RangeValuesList list = component.RangeValues;
            var items  = CreateItems(list);
            itemsPart.SetAttribute("Lists", items);

            //selected index
            RangeValueItem selectedItem = component.SelectedItem;
            // -1 marks no selection; otherwise the position comes from the control, e.g. selecting
            // the third item gives 2.
            int index = selectedItem == null ? -1 : component.GetIndexByValue(selectedItem);
            itemsPart.SetAttribute("ListIndex", index);

            yield return itemsPart;
        }

        protected abstract VBRenderAction CreateComponentAddPart();


        protected override void ReceiveUpdate(VBRenderAction vbr)
        {
            base.ReceiveUpdate(vbr);
            // The base handler runs first; after that, nothing of the update is applied while the
            // controller is not handling messages.
            if (!MessageShouldBeHandled)
                    {
                if (Logger.IsDebugEnabled())
                    Logger.Debug("ReceiveUpdate '{0}' ignored", vbr.Type);
                return;
            }
            foreach (string key in vbr.Keys())
            {

                if (string.Equals("ListIndex", key))
                {
                    //currently idx are integers
                    int idx;
                    string s = (string)vbr.GetAttribute("ListIndex");
                    // A value that is not an integer is logged and ends processing of the whole
                    // update, so later keys are not examined.
                    if (!int.TryParse(s, out idx))
                    {
                        if (Logger.IsErrorEnabled())
                            Logger.Error("BaseRangeValuesController ListIndex not int:{0}", s);
                        return;
                    }
                    BaseRangeValuesControl brvc = (BaseRangeValuesControl)Component;
                    RangeValueItem item = brvc.GetItemByIndex(idx);
                    brvc.SelectedItem = item;
                }
            }
        }

        /// <summary>
        /// Selection and list changes are translated into the client's index-based attributes; any
        /// other key goes to the base class unchanged.
        /// </summary>
        public override void SendProperty(string key, object val)
        {
            BaseRangeValuesControl comp = (BaseRangeValuesControl)Component;
            if (string.Equals(BaseRangeValuesControl.SelectedItemProperty.Name, key))
            {
                RangeValueItem item = (RangeValueItem)val;
                int idx = comp.GetIndexByValue(item);
                base.SendProperty("ListIndex", idx);
            }
            else if (string.Equals(BaseRangeValuesControl.RangeValuesProperty.Name, key))
            {
                RangeValuesList list = comp.RangeValues;
                JArray items = CreateItems(list);
                base.SendProperty("Lists", items);
                RangeValueItem selectedItem = comp.SelectedItem;
                // After the list is resent, the selection is resent through this same method, so
                // the client receives its index in the new list.
                SendProperty(BaseRangeValuesControl.SelectedItemProperty.Name, selectedItem);
            }
            else
                base.SendProperty(key, val);
        }

        /// <summary>
        /// Indexes are numbered from 0 in list order. A null list throws, and so does any item
        /// whose Value is null or empty, so no partial array is returned.
        /// </summary>
        private JArray CreateItems(RangeValuesList list)
        {
            if (list == null)
                throw new System.ArgumentNullException("list");
            JArray jsonItems = new JArray();
            int idx = 0;
            foreach (RangeValueItem value in list)
            {
                if (string.IsNullOrEmpty(value.Value))
                    throw new System.ArgumentException(string.Format("Item with value null"));
                JObject item = CreateItem(value, idx++);
                jsonItems.Add(item);
            }
            return jsonItems;
        }

        /// <summary>
        /// Each item becomes an object {"item": encoded description, "index": position}; overriding
        /// subclasses add their own fields to it.
        /// </summary>
        protected virtual JObject CreateItem(RangeValueItem item, int index)
        {
            string desc = Encode(item.Description);
            JObject ret = new JObject();
            ret.Add(new JProperty("item", desc));
            ret.Add(new JProperty("index", index));
            return ret;
        }
    }
}
