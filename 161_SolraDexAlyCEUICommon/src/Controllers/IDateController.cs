/*
 * Controller for a date control that can also show a calendar.
 */
namespace SolraDex.AlyCE.UI.Common.Controllers
{
  public interface IDateController : IBaseController, ICanHandleGestioniCollegate, ICanComputeLayoutDataUpdates
  {
    void ShowCalendar();
  }
}
