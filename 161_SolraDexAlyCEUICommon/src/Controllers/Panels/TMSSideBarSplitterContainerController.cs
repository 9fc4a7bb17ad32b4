/*
 * Controller for sidebar splitter containers; it inherits TMSSplitterContainerController's
 * windowless frame rendering unchanged and only forwards its constructor arguments.
 */
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Programs;

namespace SolraDex.AlyCE.UI.Common.Controllers.Panels {

	public class TMSSideBarSplitterContainerController : TMSSplitterContainerController {

		public TMSSideBarSplitterContainerController(BaseComponent component, IMessageBroker broker)
			: base (component, broker)  {
		}
	}
}
