/*
 * Controller for item components; it adds nothing to TMSFrameController beyond forwarding its
 * constructor arguments.
 */
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Programs;

namespace SolraDex.AlyCE.UI.Common.Controllers.Panels {
	public class ItemController : TMSFrameController{
		public ItemController(BaseComponent component, IMessageBroker broker)
			: base (component, broker)
		{
		}
	}
}
