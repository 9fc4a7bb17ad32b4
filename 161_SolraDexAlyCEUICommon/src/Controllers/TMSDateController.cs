/*
 * Extends the text-value controller for date fields. Incoming text updates equal to "d" are
 * dropped. A client "setDate" callback writes its parameter into the control's value. DateTime
 * values are sent to the client as short date text. ShowCalendar asks the client to open its date
 * picker.
 */
namespace SolraDex.AlyCE.UI.Common.Controllers
{
    using Messages;
    using Programs;
    using ViewModels;


    public class TMSDateController : TMSTextValueController, IDateController
    {
        public TMSDateController(Components.BaseComponent component, IMessageBroker broker)
            : base(component, broker)
        {
        }

        protected override void ReceiveUpdate(VBRenderAction vbr)
        {
            if (vbr == null)
            {
                throw new System.ArgumentNullException("vbr");
            }

            // If any Text attribute equals "d", the whole update is discarded, including its other
            // keys.
            foreach (var key in vbr.Keys())
            {
                if (!Equals("Text", key))
                {
                    continue;
                }

                var text = (string) vbr.GetAttribute("Text");
                if (Equals("d", text))
                {
                    return;
                }
            }

            base.ReceiveUpdate(vbr);
        }

        protected override void ReceiveEvent(VBRenderAction vbr)
        {
            if (vbr == null)
            {
                throw new System.ArgumentNullException("vbr");
            }

            // The base class sees every event; only type "100" with command "setDate" is handled
            // further.
            base.ReceiveEvent(vbr);

            if (!Equals("100", vbr.Type))
            {
                return;
            }

            var jsAction = (string) vbr.GetAttribute("c");
            if (jsAction != "setDate")
            {
                return;
            }

            // The "p" parameter is assigned as a string; no parsing is done here.
            var data = (string) vbr.GetAttribute("p");
            var control = (Components.Controls.BaseValueControl) Component;
            control.Value = data;
        }

        public override void SendProperty(string key, object val)
        {
            if (!Equals(Components.Controls.BaseValueControl.ValueProperty.Name, key))
            {
                base.SendProperty(key, val);
                return;
            }

            // A DateTime is sent as Text formatted with ToShortDateString, which follows the
            // current culture. Other values keep the Value key.
            if (val is System.DateTime)
            {
                var date = (System.DateTime) val;
                var value = date.ToShortDateString();
                base.SendProperty("Text", value);
            }
            else
            {
                base.SendProperty(key, val);
            }
        }

        public void ShowCalendar()
        {
            var descriptor = new VBRenderAction(Component.Id.ToString())
            {
                Action = "execute",
                SubExecute = "showCalendar"
            };

            // The client call takes no arguments, so an empty JSON array is sent.
            descriptor.SetAttribute("parameters", "[]");

            var triPartite = CreateMessage();
            triPartite.AddPart("datepicker_action", descriptor);

            Broker.SendMessage(triPartite);
        }
    }
}
