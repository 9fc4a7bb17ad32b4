/*
 * Renders a lookup as a button-menu control inside a complex that is flagged as a lookup and made
 * 30 units wider than the component's layout size. The control carries the read-only flag, the
 * component value as text and, for operation lookups, the events the client should report. A
 * client click runs the lookup's Exec instead of the base event handling, and the controller
 * accepts shortcuts.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Messages;
using SolraDex.AlyCE.UI.Common.Programs;

namespace SolraDex.AlyCE.UI.Common.Controllers
{
    public class TMSLookupController : BaseWithComplexController
    {
        public TMSLookupController(BaseComponent component, IMessageBroker broker)
            : base(component, broker)
        {
        }

        protected override bool CanHandleShortcuts
        {
            get {return true;}
        } 

        /// <summary>
        /// For example, a 100 by 20 layout size gives a 130 by 20 complex; creation and layout
        /// updates both use this wider size.
        /// </summary>
        public override System.Windows.Size ComplexSize
        {
            get
            {
                var size = base.ComplexSize;
                return new System.Windows.Size(size.Width + 30, size.Height);
            }
        }

        protected override IEnumerable<VBRenderAction> InternalCreateAddParts()
        {
            foreach (VBRenderAction vbr in base.InternalCreateAddParts())
                yield return vbr;

            VBRenderAction item = new VBRenderAction(Component.Id.ToString())
            {
                Action = "add",
                Type = "buttonmenu",
                Parent = Component.ComplexId.ToString()
            };
            AddDefaults(item);
            TMSLookup lookup = (TMSLookup)Component;

            item.SetAttribute("ReadOnly", lookup.ReadOnly);
            object value = lookup.Value;
            // The value is converted with Convert.ToString and is not passed through Encode; a
            // null value becomes an empty string.
            item.SetAttribute("Text", System.Convert.ToString(value));
            if (lookup.IsOperation)
            {
                // "ops" lists click, lookup click and the Enter and Tab key events, and is sent
                // only when the lookup is an operation.
                item.SetAttribute("ops", new string[] {"Click", "ClickLookup", 
                    KeyEvents.Enter, KeyEvents.Tab});
            }
            yield return item;
        }

        protected override VBRenderAction AddComplex()
        {
            VBRenderAction item = base.AddComplex();
            item.SetAttribute("Lookup", true);
            return item;
        }

        protected override void ReceiveEvent(VBRenderAction vbr)
        {
            // Click events go only to Exec; every other event type goes to the base handler.
            if (string.Equals(vbr.Type, "Click"))
            {
                TMSLookup lookup = (TMSLookup)Component;
                lookup.Exec();
            }
            else
                base.ReceiveEvent(vbr);
        }
    }
}
