/*
 * Menu item that also reports a checked state.
 */
namespace SolraDex.AlyCE.UI.Common.Components.Controls.Menu
{
  public interface ICheckedMenuItem : IMenuItem, IItem, System.IDisposable
  {
    bool Checked { get; }
  }
}
