/*
 * Renders a checkbox inside its complex and keeps its checked state in sync with the client. A
 * client click toggles the component and is then passed to the base handler relabelled as a focus
 * event. Outgoing Checked changes are sent as a numeric "Value".
 */
using System.Collections.Generic;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Messages;
using SolraDex.AlyCE.UI.Common.Programs;

namespace SolraDex.AlyCE.UI.Common.Controllers
{
    public class TMSCheckBoxController : BaseWithComplexController
    {
        public TMSCheckBoxController(BaseComponent component, IMessageBroker broker)
            : base(component, broker)
        {
        }

        #region BaseWithComplexController Members

        protected override IEnumerable<VBRenderAction> InternalCreateAddParts()
        {
            foreach (VBRenderAction vbr in base.InternalCreateAddParts())
                yield return vbr;

            // The checkbox part is parented to the complex yielded just before it; at creation,
            // Value carries the checked state as a bool.
            VBRenderAction item = new VBRenderAction(Component.Id.ToString())
            {
                Action = "add",
                Type = "checkbox",
                Parent = Component.ComplexId.ToString()
            };
            AddDefaults(item);
            TMSCheckBox check = (TMSCheckBox)Component;
            item.SetAttribute("Caption", Encode(check.Caption));
            item.SetAttribute("Value", check.Checked);
            yield return item;
        }

        #endregion

        protected override void ReceiveEvent(VBRenderAction vbr)
        {
            if (string.Equals(vbr.Type, "Click"))
            {
                TMSCheckBox check = (TMSCheckBox)Component;
                // The toggle happens on the server side. The event type is then changed to
                // "GotFocus" so the base handler treats the click as a focus change.
                check.Toggle();
                vbr.Type = "GotFocus";
            }
            base.ReceiveEvent(vbr);
        }

        public override void SendProperty(string key, object val)
        {
            if (string.Equals(TMSCheckBox.CheckedProperty.Name, key))
            {
                //convert to our logic..
                base.SendProperty("Value", ((bool)val ? 1 : 0));
                return;
            }
            base.SendProperty(key, val);
        }
    }
}
