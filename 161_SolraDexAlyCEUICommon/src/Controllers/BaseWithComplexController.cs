/*
 * Wraps each control in a client-side "complex" container and keeps the control's own parts
 * positioned relative to it. On creation the complex add action is yielded first, with the
 * absolute position and size and, for a visible invalid component, its error state. On deletion
 * the complex delete comes before the base delete parts. On layout changes the complex gets the
 * absolute position and size, while the inner control is reset to 0,0. Visible is sent to the
 * complex as well as onward, and Valid and ValidationError go only to the validation container and
 * only while the component is visible.
 */
using System.Collections.Generic;
using System.Linq;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Messages;
using SolraDex.AlyCE.UI.Common.Programs;
using SolraDex.AlyCE.UI.Shared.Messages;

namespace SolraDex.AlyCE.UI.Common.Controllers
{
    /// <summary>
    /// base controller for all controllers with a complex part
    /// </summary>
    public abstract class BaseWithComplexController : BaseController
    {
        protected BaseWithComplexController(BaseComponent component, IMessageBroker broker) 
            : base(component, broker)
        {
        }

        /// <summary>
        /// Yields only the complex; subclasses yield this first and then their own parts, with
        /// Parent set to the complex id.
        /// </summary>
        protected override IEnumerable<VBRenderAction> InternalCreateAddParts()
        {
            //first of all create the complex
            yield return AddComplex();
        }

        /// <summary>
        /// create a complex add message
        /// </summary>
        /// <returns></returns>
        protected virtual VBRenderAction AddComplex()
        {
            VBRenderAction vbc = new VBRenderAction(Component.ComplexId.ToString())
            {
                Action = "add",
                Type = "complex",
                Parent = null
            };

            // Absolute position and size go on the complex; ComplexSize may be enlarged by
            // subclasses, e.g. a lookup adds 30 to the width.
            System.Windows.Point location = Component.LayoutInfo.Pos;
            vbc.SetAttribute("Left", Round(location.X));
            vbc.SetAttribute("Top", Round(location.Y));
            vbc.SetAttribute("Width", Round(this.ComplexSize.Width));
            vbc.SetAttribute("Height", Round(this.ComplexSize.Height));
            
            // Error state is attached only for a component that is both visible and invalid; a
            // valid or hidden one gets neither attribute.
            if (Component.Visible && !Component.Valid)
            {
                vbc.SetAttribute("Error", true);
                string errStr = Encode(Component.ValidationError);
                vbc.SetAttribute(BaseComponent.ValidationErrorProperty.Name, errStr);
            }
            return vbc;
        }

        /// <summary>
        /// Validation updates are addressed to the complex rather than to the control itself.
        /// </summary>
        public override System.Guid ValidationContainerId
        {
            get
            {
                return Component.ComplexId;
            }
        }

        public virtual System.Windows.Size ComplexSize
        {
            get { return Component.LayoutInfo.Size; }
        }

        /// <summary>
        /// After the base defaults, Left and Top are overwritten with 0 because the child sits
        /// inside the complex, which carries the real position.
        /// </summary>
        protected override void AddDefaults(VBRenderAction action)
        {
            base.AddDefaults(action);
            InvalidateLeftTop(action);
        }

        protected override IEnumerable<VBRenderAction> InternalCreateDelParts()
        {
            VBRenderAction delComplex = new VBRenderAction(Component.ComplexId.ToString())
            {
                Action = "del",
            };
            yield return delComplex;

            //send remove first, because then the ids are no longer in the hastable
            var parts = base.InternalCreateDelParts();
            foreach (VBRenderAction vbr in parts)
                yield return vbr;
        }

        /// <summary>
        /// Yields two updates: the complex receives the absolute position and size, and the single
        /// base layout update is reset to 0,0 inside it. Single throws if the base yields zero
        /// updates or more than one.
        /// </summary>
        protected override IEnumerable<VBRenderAction> InternalComputeLayoutDataUpdates()
        {
            VBRenderAction vbc = new VBRenderAction(Component.ComplexId.ToString())
            {
                Action = "upd",
            };

            System.Windows.Point location = Component.LayoutInfo.Pos;
            vbc.SetAttribute("Left", Round(location.X));
            vbc.SetAttribute("Top", Round(location.Y));
            System.Windows.Size size = this.ComplexSize;
            vbc.SetAttribute("Width", Round(size.Width));
            vbc.SetAttribute("Height", Round(size.Height));
            yield return vbc;
            VBRenderAction vbr = base.InternalComputeLayoutDataUpdates().Single();
            yield return InvalidateLeftTop(vbr);
        }

        /// <summary>
        /// Returns the same action so it can be yielded directly; a null action throws.
        /// </summary>
        private static VBRenderAction InvalidateLeftTop(VBRenderAction action)
        {
            if (action == null)
                throw new System.ArgumentNullException("action");
            //for all children complex has 0,0  systems top-left corner
            action.SetAttribute("Left", 0);
            action.SetAttribute("Top", 0);
            return action;
        }

        /// <summary>
        /// An empty key throws; after that, nothing is sent while messages are not handled.
        /// </summary>
        public override void SendProperty(string key, object val)
        {
            if (string.IsNullOrEmpty(key))
                throw new System.ArgumentNullException("key");
            if (!MessageShouldBeHandled)
            {
                if (Logger.IsDebugEnabled())
                    Logger.Debug("SendProperty '{0}' ignored", key);
                return;
            }
            // A Visible change is sent to the complex and then also falls through to the base send
            // below, so both the container and the control receive it.
            if (string.Equals(BaseComponent.VisibleProperty.Name, key))
            {
                var action = new VBRenderAction(Component.ComplexId.ToString())
                {
                    Action = "upd"
                };
                action.SetAttribute(key, val);
                ProteoMessage msg = CreateMessage();
                msg.AddPart("update_action", action);
                Broker.SendMessage(msg);
            }

            bool validSet = string.Equals(BaseComponent.ValidProperty.Name, key);
            bool validationErrorSet = string.Equals(BaseComponent.ValidationErrorProperty.Name, key);

            // Every key other than Valid and ValidationError goes straight to the base class,
            // including Visible after its complex update.
            if (!validSet && !validationErrorSet)
            {
                base.SendProperty(key, val);
                return;
            }
            // Valid and ValidationError changes for a hidden component are dropped and only logged
            // at info level.
            if (!Component.Visible)
            {
                if (Logger.IsInfoEnabled())
                    Logger.Info("Valid+ValidationError not sent to client: component not visible");
                return;
            }
            var action_container = new VBRenderAction(ValidationContainerId.ToString())
            {
                Action = "upd"
            };
            // Valid is sent inverted as "Error", e.g. Valid false becomes Error true. A
            // ValidationError change sends the component's current encoded error text rather than
            // val.
            if (validSet)
            {
                bool isValid = (bool)val;
                action_container.SetAttribute("Error", !isValid);
            }
            else
            {
                string errStr = Encode(Component.ValidationError);
                action_container.SetAttribute(BaseComponent.ValidationErrorProperty.Name, errStr);
            }
            ProteoMessage msg_container = CreateMessage();
            msg_container.AddPart("update_action", action_container);
            Broker.SendMessage(msg_container);
        }
    }
}
