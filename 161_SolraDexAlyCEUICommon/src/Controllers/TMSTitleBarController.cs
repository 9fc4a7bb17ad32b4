/*
 * Renders a title bar by taking the label controller's creation actions and retyping the single
 * label action to titlebar; everything else is inherited from the label controller.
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
    public class TMSTitleBarController : TMSLabelController
    {
        public TMSTitleBarController(BaseComponent component, IMessageBroker broker) : base(component, broker)
        {
        }

        protected override IEnumerable<VBRenderAction> InternalCreateAddParts()
        {
            IEnumerable<VBRenderAction> res = base.InternalCreateAddParts();
            // Listed once so the changed Type survives in the result. Single throws unless there
            // is exactly one label action.
            IList<VBRenderAction> actions = res as IList<VBRenderAction> ?? res.ToList();
            VBRenderAction creationAction = actions.Single(i => String.Equals("label", i.Type));
            creationAction.Type = "titlebar";
            return actions;
        }
    }
}
