/*
 * Renders a label with its caption, alignment and optional colors, and runs the label's Exec when
 * the client reports a Click. Colors are sent only when set, so empty values fall back to the
 * client's defaults. Every other event goes to the base controller.
 */
namespace SolraDex.AlyCE.UI.Common.Controllers
{
    using System.Collections.Generic;
    using Components;
    using Components.Controls;
    using Messages;
    using Programs;


    public class TMSLabelController : BaseController
    {
        public TMSLabelController(BaseComponent component, IMessageBroker broker) : base(component, broker)
        {
        }

        protected override IEnumerable<VBRenderAction> InternalCreateAddParts()
        {
            var aout = new VBRenderAction(Component.Id.ToString())
            {
                Action = "add",
                Type = "label"
            };

            AddDefaults(aout);

            var tmsLabel = (TMSLabel) Component;
            aout.SetAttribute("Caption", Encode(tmsLabel.Caption));
            aout.SetAttribute("Alignment", (int) tmsLabel.Alignment);

            // Null or empty colors are left out, not sent as empty strings.
            if (!string.IsNullOrEmpty(tmsLabel.ForeColor))
            {
                aout.SetAttribute("ForeColor", tmsLabel.ForeColor);
            }

            if (!string.IsNullOrEmpty(tmsLabel.BackColor))
            {
                aout.SetAttribute("BackColor", tmsLabel.BackColor);
            }

            yield return aout;
        }

        protected override void ReceiveEvent(VBRenderAction vbr)
        {
            // Only Click is handled here. All other event types are passed to the base controller
            // unchanged.
            if (!Equals("Click", vbr.Type))
            {
                base.ReceiveEvent(vbr);
                return;
            }

            ((TMSLabel) Component).Exec();
        }
    }
}
