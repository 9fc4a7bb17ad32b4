/*
 * Reuses the text field's creation output for a multi-line area. The single textfield action is
 * retyped to textarea and gets the component's MaxLength, while all other actions and behaviour
 * come from the text controller.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Messages;
using SolraDex.AlyCE.UI.Common.Programs;

namespace SolraDex.AlyCE.UI.Common.Controllers
{
    public class TMSTextAreaController : TMSTextValueController
    {
        public TMSTextAreaController(BaseComponent component, IMessageBroker broker) : base(component, broker)
        {
        }

        protected override IEnumerable<VBRenderAction> InternalCreateAddParts()
        {
            IEnumerable<VBRenderAction> res = base.InternalCreateAddParts();
            TMSTextArea area = (TMSTextArea)Component;
            // Materialised so the retyped action is the instance that gets returned. Single fails
            // unless exactly one textfield action exists.
            IList<VBRenderAction> actions = res as IList<VBRenderAction> ?? res.ToList();
            VBRenderAction creationAction = actions.Single(a => String.Equals(a.Type, "textfield"));
            creationAction.Type = "textarea";
            creationAction.SetAttribute("MaxLength", area.MaxLength);
            return actions;
        }
    }
}
