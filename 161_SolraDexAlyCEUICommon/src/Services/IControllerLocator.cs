/*
 * Service-side controller creation per component, with the same signature as
 * IControllerFactory.CreateController.
 */
using SolraDex.AlyCE.UI.Common.Controllers;
using SolraDex.AlyCE.UI.Common.Components;

namespace SolraDex.AlyCE.UI.Common.Services
{
    public interface IControllerLocator
    {
        IBaseController CreateController(BaseComponent component);
    }
}
