/*
 * Turns the text-field controller into a masked password field. The creation action gets a
 * PasswordChar attribute, and any value pushed to the client is replaced by asterisks of the same
 * length. Other properties go through the text controller unchanged. Incoming updates are first
 * scanned, and only a masked form of any Text value is logged before the base handling runs.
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
    public class TMSPasswordValueController : TMSTextValueController
    {
        public TMSPasswordValueController(BaseComponent component, IMessageBroker broker) : base(component, broker)
        {
        }

        protected override IEnumerable<VBRenderAction> InternalCreateAddParts()
        {
            IEnumerable<VBRenderAction> res = base.InternalCreateAddParts();
            // The sequence is materialised once so the edit on the textfield action is kept in
            // what is returned. Single throws if the base produced zero or several textfield
            // actions.
            IList<VBRenderAction> actions = res as IList<VBRenderAction> ?? res.ToList();
            actions.Single(a => String.Equals(a.Type, "textfield")).SetAttribute("PasswordChar", true);
            return actions;
        }

        /// <summary>
        /// Viene mandata al client una password sempre vuota. Il server deve provvedere a mandare i valori giusti!
        /// </summary>
        public override void SendProperty(string key, object val)
        {
            if (String.Equals(TMSTextValue.ValueProperty.Name, key))
            {
                // A null value is sent as empty text. For example "abc" becomes "***", so the
                // client only ever sees the length.
                string textToSet = (string)val ?? String.Empty;
                string pwdToWrite = String.Join(String.Empty, Enumerable.Repeat("*", textToSet.Length));
                base.SendProperty("Text", pwdToWrite);
                return;
            }
            base.SendProperty(key, val);
        }

        protected override void ReceiveUpdate(VBRenderAction vbr)
        {
            foreach (string key in vbr.Keys())
            {
                if (key.Equals("Text"))
                {
                    string encodedPassword = (string)vbr.GetAttribute(key) ?? String.Empty;
                    Logger.Warn("TODO: decrypt della password '{0}'", new string('*', encodedPassword.Length));
                }
            }
            base.ReceiveUpdate(vbr);
        }
    }
}
