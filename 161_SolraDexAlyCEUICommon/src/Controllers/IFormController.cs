/*
 * Form controller that adds opening, closing, hiding the loader and sending data to the caller.
 */
namespace SolraDex.AlyCE.UI.Common.Controllers
{
  public interface IFormController : IBaseController, ICanHandleGestioniCollegate, ICanComputeLayoutDataUpdates
  {
    void Open();
    void Close();
    void HideLoader();
    void SendDataToCallerProgram();
  }
}
