/*
 * Progress bar controller that sets a message and a percentage and can hide the bar.
 */
namespace SolraDex.AlyCE.UI.Common.Controllers
{
  public interface IProgressBarController
  {
    void SetMessage(string message);
    void SetPercentage(int percentage);
    void Hide();
  }
}
