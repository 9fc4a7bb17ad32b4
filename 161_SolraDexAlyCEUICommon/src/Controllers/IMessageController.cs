/*
 * Message controller whose only extra member is a Show call.
 */
namespace SolraDex.AlyCE.UI.Common.Controllers
{
  public interface IMessageController : IBaseController, ICanHandleGestioniCollegate, ICanComputeLayoutDataUpdates
  {
    void Show();
  }
}
