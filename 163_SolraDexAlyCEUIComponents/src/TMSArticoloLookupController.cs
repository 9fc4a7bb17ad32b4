/*
 * Declares a lookup controller subclass that adds no members of its own and relies entirely on
 * inherited TMSLookupController behavior.
 */
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Programs;
using SolraDex.AlyCE.UI.Common.Controllers;

namespace SolraDex.AlyCE.UI.Components
{
    public class TMSArticoloLookupController : TMSLookupController
    {
        /// <summary>
        /// Passes the component and broker unchanged to the base constructor; the body adds no
        /// setup.
        /// </summary>
        public TMSArticoloLookupController(BaseComponent component, IMessageBroker broker) : base(component, broker)
        {
            
        }
    }
}
