using System;
using System.Collections.Generic;
using System.Linq;
using SolraDex.AlyCE.UI.Common;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Controllers.Panels;
using SolraDex.AlyCE.UI.Common.Messages;
using SolraDex.AlyCE.UI.Common.Programs;
using SolraDex.AlyCE.UI.Shared;
using SolraDex.AlyCE.UI.Shared.Messages;

namespace SolraDex.AlyCE.UI.Components
{
    /// <summary>
    /// Represents a custom controller for an <see cref="MultiTextContoCoin"/> component.
    /// </summary>
    public class TMSContoCoinController : BaseMultiTextController,
                                          ICanSendComputedLayoutDataUpdates
    {
        /// <summary>
        /// Constructs an instance.
        /// </summary>
        /// <param name="component">The controlled component.</param>
        /// <param name="broker">The <see cref="IMessageBroker">message broker</see>.</param>
        public TMSContoCoinController(BaseComponent component,
                                        IMessageBroker broker)
            : base(component, broker)
        {
        }

        /// <summary>
        /// Creates the single add part, marked so that no change event
        /// is raised when the value is unchanged.
        /// </summary>
        protected override IEnumerable<VBRenderAction> InternalCreateAddParts()
        {
            // Single() throws if the base yields no part or more than one, so this override relies
            // on the base producing exactly one.
            var core = base.InternalCreateAddParts().Single();
            // With this attribute the client raises no change event when the entered value equals
            // the current one.
            core.SetAttribute("SkipChangeEventWhenEquals", true);
            yield return core;
        }

        /// <summary>
        /// Sends the component <see cref="ProteoMessage">message</see> carrying
        /// the computed layout data.
        /// </summary>
        void ICanSendComputedLayoutDataUpdates.SendComputedLayoutDataUpdates()
        {
            // A new message is built on each call, so it carries the current layout data.
            var divMessage = CreateMessage();
            Broker.SendMessage(divMessage);
        }
    }
}
