/*
 * Shows a message box as a client dialog and delivers the pressed button to the box's callback
 * once. Title and message are Base64-encoded through the Encode override, and the box flags are
 * sent as the numeric Style. Only "Close" events are handled.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Helpers;
using SolraDex.AlyCE.UI.Common.Messages;
using SolraDex.AlyCE.UI.Common.Programs;
using System;

namespace SolraDex.AlyCE.UI.Common.Controllers
{
    public class TMSMessageBoxController : BaseMessageController
    {
        public TMSMessageBoxController(BaseComponent component, IMessageBroker broker) 
            : base(component, broker)
        {
        }

        protected override IEnumerable<VBRenderAction> InternalCreateAddParts()
        {
            // No complex is created; the dialog is parented directly to the box's Parent.
            TMSMessageBox box = (TMSMessageBox)Component;
            VBRenderAction part = new VBRenderAction(box.Id.ToString())
            {
                Action = "add",
                Type = "dialog",
                Parent = box.Parent.ToString()
            };
            string caption = Encode(box.Title);
            part.SetAttribute("Caption", caption);
            string msg = Encode(box.Message);
            part.SetAttribute("Text", msg);
            int style = (int)box.Flags;
            part.SetAttribute("Style", style);
            yield return part;
        }

        protected override string Encode(object obj)
        {
            return Utils.Base64Encode(obj);
        }

        protected override void ReceiveEvent(VBRenderAction vbr)
        {
            if (!string.Equals(vbr.Type, "Close"))
                return;
            TMSMessageBox box = (TMSMessageBox)Component;
            Action<TMSMessageBox.Result> act = box.Callback;
            if (act == null) //could close the window..
                return;
            //erase it..
            box.Callback = null;
            // The "button" attribute is converted to an int and cast to the Result enum.
            TMSMessageBox.Result res = (TMSMessageBox.Result)System.Convert.ToInt32(vbr.GetAttribute("button"));
            act(res);
        }
    }
}
