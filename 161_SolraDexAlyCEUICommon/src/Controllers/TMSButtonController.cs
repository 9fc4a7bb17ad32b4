/*
 * Renders a button inside its complex container and turns client clicks into the button's Exec.
 * The add parts from the complex base come first, followed by the button itself parented to
 * ComplexId. The button's image, alignment and style go out under client names and value forms,
 * both when it is first added and in later property updates. Image-only buttons without their own
 * tooltip get their caption as a tooltip.
 */
namespace SolraDex.AlyCE.UI.Common.Controllers
{
    using System.Collections.Generic;
    using Components;
    using Components.Controls;
    using Helpers;
    using Messages;
    using Programs;


    public class TMSButtonController : BaseWithComplexController
    {
        public TMSButtonController(BaseComponent component, IMessageBroker broker) : base(component, broker)
        {
        }

        protected override bool CanHandleShortcuts
        {
            get { return true; }
        }

        protected override IEnumerable<VBRenderAction> InternalCreateAddParts()
        {
            // The base parts are yielded first, so the complex parent exists before the button
            // that references it through Parent.
            foreach (var vb in base.InternalCreateAddParts())
            {
                yield return vb;
            }

            var aout = new VBRenderAction(Component.Id.ToString())
            {
                Action = "add",
                Type = "button",
                Parent = Component.ComplexId.ToString()
            };

            AddDefaults(aout);

            var tmsButton = (TMSButton) Component;
            aout.SetAttribute("Caption", Encode(tmsButton.Caption));
            aout.SetAttribute("ButtonStyle", (int) tmsButton.Style);

            // Text-only buttons send no image or image alignment.
            if (tmsButton.Style != TMSButton.ButtonStyle.Text)
            {
                aout.SetAttribute("ImageAlign", (int) tmsButton.ImageAlignment);
                aout.SetAttribute("Picture", Utils.ImageUrl(tmsButton.Image, tmsButton.ImageDimension));
            }

            aout.SetAttribute("Alignment", 2);

            // Only operation buttons ask the client to report Click events.
            if (tmsButton.IsOperation)
            {
                var ops = new[] {"Click"};
                aout.SetAttribute("ops", ops);
            }

            yield return aout;
        }

        protected override void AddDefaults(VBRenderAction action)
        {
            base.AddDefaults(action);

            var tmsButton = (TMSButton) Component;

            // The caption is used as a tooltip only for Image-style buttons that have no tooltip
            // of their own and a non-blank caption.
            if (tmsButton.Style != TMSButton.ButtonStyle.Image || !string.IsNullOrEmpty(tmsButton.Tooltip) ||
                string.IsNullOrWhiteSpace(tmsButton.Caption))
            {
                return;
            }

            // Ampersand markers are stripped, so "&Save" becomes the tooltip "Save".
            var caption = tmsButton.Caption.Replace("&", string.Empty);
            action.SetAttribute("tooltip", caption);
        }

        protected override void ReceiveEvent(VBRenderAction vbr)
        {
            if (!Equals("Click", vbr.Type))
            {
                base.ReceiveEvent(vbr);
                return;
            }

            ((TMSButton) Component).Exec();
        }

        public override void SendProperty(string key, object val)
        {
            // An empty key throws as well as a null one.
            if (string.IsNullOrEmpty(key))
            {
                throw new System.ArgumentNullException("key");
            }

            // The image name is turned into a URL at the button's current ImageDimension, and enum
            // values are sent as ints under the client's names. Other keys pass through unchanged.
            if (Equals(TMSButton.ImageProperty.Name, key))
            {
                key = "Picture";
                var button = (TMSButton) Component;
                val = Utils.ImageUrl((string) val, button.ImageDimension);
            }
            else if (Equals(TMSButton.ImageAlignmentProperty.Name, key))
            {
                key = "ImageAlign";
                val = (int) val;
            }
            else if (Equals(TMSButton.StyleProperty.Name, key))
            {
                key = "ButtonStyle";
                val = (int) val;
            }

            base.SendProperty(key, val);
        }
    }
}
