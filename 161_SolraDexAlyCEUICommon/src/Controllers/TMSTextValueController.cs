/*
 * Renders a text field inside a complex marked with the component's Required flag, and keeps its
 * text and input mask in sync with the client. Creation sends the encoded value, an IsOperation
 * flag when set, and the mask and placeholder only when they are not null. Incoming "Text" updates
 * set the component value, decoding strings. Outgoing Value changes are encoded and sent as
 * "Text". SendMaskInfo pushes the current mask settings in a separate message part, outside
 * property sends.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Messages;
using SolraDex.AlyCE.UI.Common.Programs;
using SolraDex.AlyCE.UI.Shared.Messages;

namespace SolraDex.AlyCE.UI.Common.Controllers
{
    public class TMSTextValueController : BaseWithComplexController
    {
        public TMSTextValueController(BaseComponent component, IMessageBroker broker)
            : base(component, broker)
        {
        }

        #region BaseController Members

        protected override bool CanHandleShortcuts
        {
            get
            {
                return true;
            }
        }

        #endregion

        #region BaseWithComplexController Members

        protected override VBRenderAction AddComplex()
        {
            // Required is attached to the complex rather than to the text field itself.
            VBRenderAction item = base.AddComplex();
            item.SetAttribute("Required", Component.Required);
            return item;
        }

        #endregion

        #region BaseTextController Members

        protected override IEnumerable<VBRenderAction> InternalCreateAddParts()
        {
            foreach (VBRenderAction vbr in base.InternalCreateAddParts())
                yield return vbr;

            VBRenderAction item = new VBRenderAction(Component.Id.ToString())
            {
                Action = "add",
                Type = "textfield",
                Parent = Component.ComplexId.ToString()
            };
            AddDefaults(item);
            TMSTextValue txt = (TMSTextValue)Component;
            string text = Encode(txt.Value);
            item.SetAttribute("Text", text);
            // IsOperation is sent only when true; a false flag leaves the attribute out.
            if (txt.IsOperation)
                item.SetAttribute("IsOperation", true);

            string mask = txt.Mask;
            // A null mask or placeholder is omitted, while an empty string is still encoded and
            // sent.
            if (mask != null)
            {
                string emask = Encode(mask);
                item.SetAttribute("Mask", emask);
            }

            string maskPlaceHolder = txt.MaskPlaceHolder;
            if (maskPlaceHolder != null)
            {
                string emaskPlaceHolder = Encode(maskPlaceHolder);
                item.SetAttribute("MaskPlaceHolder", emaskPlaceHolder);
            }

            yield return item;
        }

        protected override void ReceiveUpdate(VBRenderAction vbr)
        {
            // A null action throws before the base handler runs.
            if (vbr == null)
                throw new System.ArgumentNullException("vbr");
            base.ReceiveUpdate(vbr);
            foreach (string key in vbr.Keys())
            {
                if (string.Equals("Text", key))
                {
                    object val = vbr.GetAttribute("Text");
                    TMSTextValue txt = (TMSTextValue)Component;
                    // String values are decoded before storing; any non-string value, such as a
                    // number, is stored unchanged.
                    if (val is string)
                        txt.Value = Decode(val);
                    else
                        txt.Value = val;
                }
            }
        }

        public override void SendProperty(string key, object val)
        {
            if (string.Equals(BaseValueControl.ValueProperty.Name, key))
            {
                // The value is sent under the client's "Text" key after encoding, matching how the
                // creation part carries it.
                string txt = Encode(val);
                base.SendProperty("Text", txt);
                return;
            }
            base.SendProperty(key, val);
        }

        public void SendMaskInfo()
        {
            // Nothing is sent while the controller is not handling messages.
            if (!MessageShouldBeHandled)
            {
                if (Logger.IsDebugEnabled())
                    Logger.Debug("SendMaskInfo ignored");
                return;
            }
            // The update targets the text field id, not the complex. If both mask and placeholder
            // are null, an update with no attributes is still sent.
            var action = new VBRenderAction(Component.Id.ToString())
            {
                Action = "upd"
            };
            TMSTextValue txt = (TMSTextValue)Component;
            if (txt.Mask != null)
            {
                string mask = Encode(txt.Mask);
                action.SetAttribute("Mask", mask);
            }
            if (txt.MaskPlaceHolder != null)
            {
                string maskPlaceHolder = Encode(txt.MaskPlaceHolder);
                action.SetAttribute("MaskPlaceHolder", maskPlaceHolder);
            }
            ProteoMessage parts = CreateMessage();
            parts.AddPart("maskinfo_update_action", action);
            Broker.SendMessage(parts);
        }

        #endregion
    }
}
