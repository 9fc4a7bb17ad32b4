/*
 * Base for message controllers that send their component's add part to the client as one broker
 * message.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using SolraDex.AlyCE.UI.Common.Messages;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Programs;
using SolraDex.AlyCE.UI.Shared.Messages;

namespace SolraDex.AlyCE.UI.Common.Controllers
{
    public abstract class BaseMessageController : BaseController, IMessageController
    {
        protected BaseMessageController(BaseComponent component, IMessageBroker broker)
            : base(component, broker)
        {
            // Components with a client representation are flagged as existing on the client once
            // the controller is built.
            if (component is IWithClientRepresentation)
                ((IWithClientRepresentation)component).ExistsOnClient = true;
        }

        public override bool CanCreateAddParts
        {
            get { return true; }
        }

        public void Show()
        {
            IEnumerable<VBRenderAction> messageActions = CreateAddParts();
            ProteoMessage msg = CreateMessage();
            // Single throws unless CreateAddParts yields exactly one action, which becomes the
            // update_action part.
            msg.AddPart("update_action", messageActions.Single());
            Broker.SendMessage(msg);
        }
    }
}
