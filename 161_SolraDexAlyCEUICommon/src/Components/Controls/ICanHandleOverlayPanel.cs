/*
 * Host that shows and hides overlay panels and reports its own size.
 */
namespace SolraDex.AlyCE.UI.Common.Components.Controls
{
  using System.Windows;

  public interface ICanHandleOverlayPanel
  {
    void ShowOverlayPanel(IOverlayPanel panel);
    void HideOverlayPanel(IOverlayPanel panel);
    Size Size { get; }
  }
}
