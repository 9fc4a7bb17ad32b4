/*
 * Declares a lookup controller that adds no members of its own, so all of its behavior comes from
 * TMSLookupController.
 */
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Containers;
using SolraDex.AlyCE.UI.Common.Controllers;
using SolraDex.AlyCE.UI.Common.Programs;

namespace SolraDex.AlyCE.UI.Components
{
    public class TMSVarianteLookupController : TMSLookupController
    {
        /// <summary>
        /// Passes the component and message broker unchanged to the base constructor.
        /// </summary>
        public TMSVarianteLookupController(BaseComponent component, IMessageBroker broker)
            : base(component, broker)
        {
        }
    }
}
