/*
 * Renders a tab container as a "tabber" add action holding its items and active tab, and keeps the
 * active tab in step both ways: a client update with a "Tab" key sets ActiveItem, and an
 * ActiveItem change goes out as "TabIndex".
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Newtonsoft.Json.Linq;
using SolraDex.AlyCE.UI.Common.Auth;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Components.Controls.Panels;
using SolraDex.AlyCE.UI.Common.Messages;
using SolraDex.AlyCE.UI.Common.Programs;

namespace SolraDex.AlyCE.UI.Common.Controllers.Panels
{
	public class TMSTabContainerController : BaseItemsContainerController
	{
		public TMSTabContainerController(BaseComponent component, IMessageBroker broker) : base(component, broker)
		{
		}

		protected override IEnumerable<VBRenderAction> CreateContainerAddParts()
		{
			var vbr = new VBRenderAction(Component.Id.ToString()) { Action = "add", Type = "tabber" };
			AddDefaults(vbr);
			vbr.SetAttribute("Tabs", CreateTabItems());
			TMSTabContainer container = (TMSTabContainer)Component;
			vbr.SetAttribute("TabIndex", container.ActiveItem);
			yield return vbr;
		}

		private JArray CreateTabItems()
		{
			// The cast throws InvalidCastException if any child control is not an IItem.
			IEnumerable<IItem> items = ((TMSTabContainer) Component).GetControls().Cast<IItem>();
			return CreateItemsArray(items);
		}

        protected override void ReceiveUpdate(VBRenderAction vbr)
        {
            base.ReceiveUpdate(vbr);
            foreach (string key in vbr.Keys())
            {
                // Only the exact, case-sensitive key "Tab" is acted on, after the base handling
                // has run.
                if (String.Equals("Tab", key))
                {
                    TMSTabContainer container = (TMSTabContainer)Component;
                    // Convert.ToInt32 turns a null attribute into 0 and throws FormatException on
                    // non-numeric text.
                    int tab = Convert.ToInt32(vbr.GetAttribute("Tab"));
                    container.ActiveItem = tab;
                }
            }
        }
        public override void SendProperty(String key, Object val)
		{
            if (String.Equals("ActiveItem", key))
            {
                TMSTabContainer container = (TMSTabContainer)Component;
                // The value comes from the component rather than from val, and is sent under the
                // name TabIndex.
                base.SendProperty("TabIndex", container.ActiveItem);
            }
            else
                base.SendProperty(key, val);
		}

	}
}
