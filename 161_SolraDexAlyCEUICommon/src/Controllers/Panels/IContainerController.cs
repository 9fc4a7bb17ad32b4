/*
 * Container controller that materializes, dematerializes and makes sure its add parts get sent.
 */
namespace SolraDex.AlyCE.UI.Common.Controllers.Panels
{
  public interface IContainerController : IBaseController, ICanHandleGestioniCollegate, ICanComputeLayoutDataUpdates, ICanSendComputedLayoutDataUpdates
  {
    void Materialize();
    void Dematerialize();
    void EnsureSendAddPartsIsExecuted();
  }
}
