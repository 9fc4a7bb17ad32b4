/*
 * Builds the controller for a given component; IControllerLocator declares the same method
 * signature separately.
 */
using SolraDex.AlyCE.UI.Common.Controllers;
using SolraDex.AlyCE.UI.Common.Messages;
using SolraDex.AlyCE.UI.Common.Components;

namespace SolraDex.AlyCE.UI.Common.Programs
{
    public interface IControllerFactory
    {
        IBaseController CreateController(BaseComponent component);
    }
}
