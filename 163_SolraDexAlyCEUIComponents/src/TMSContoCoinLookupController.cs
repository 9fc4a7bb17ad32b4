using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Controllers;
using SolraDex.AlyCE.UI.Common.Programs;

namespace SolraDex.AlyCE.UI.Components
{
    /// <summary>
    /// This class provides a component dedicated lookup behavior.
    /// </summary>
    public class TMSContoCoinLookupController : TMSLookupController
    {
        /// <summary>
        /// Constructs an instance.
        /// </summary>
        /// <param name="component">The component.</param>
        /// <param name="broker">The <see cref="IMessageBroker"/>.</param>
        public TMSContoCoinLookupController(BaseComponent component,
                                                IMessageBroker broker)
            : base(component, broker)
        {
        }
    }
}
