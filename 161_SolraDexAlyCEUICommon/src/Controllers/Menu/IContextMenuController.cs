/*
 * Context menu controller with a single Show call.
 */
namespace SolraDex.AlyCE.UI.Common.Controllers.Menu
{
  public interface IContextMenuController
  {
    void Show();
  }
}
