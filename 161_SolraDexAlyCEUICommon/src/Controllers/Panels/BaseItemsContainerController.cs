/*
 * Abstract base for item containers; it adds nothing to BaseContainerController and only forwards
 * its constructor arguments.
 */
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Programs;

namespace SolraDex.AlyCE.UI.Common.Controllers.Panels {

	public abstract class BaseItemsContainerController : BaseContainerController {

		protected BaseItemsContainerController(BaseComponent component, IMessageBroker broker)
			: base(component, broker)
		{
		}
	}
}
