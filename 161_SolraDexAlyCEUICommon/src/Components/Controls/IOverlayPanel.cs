/*
 * Overlay panel that knows its hide mode, the parent it overlays and its size, and can be shown or
 * hidden.
 */
namespace SolraDex.AlyCE.UI.Common.Components.Controls
{
  using System.Windows;
  using SolraDex.AlyCE.UI.Common.Components.Controls.Panels;

  public interface IOverlayPanel
  {
    HideMode HideMode { get; }
    ISupportsOverlayPanel OverlayParent { get; }
    Size PanelSize { get; }
    void Show();
    void Hide();
  }
}
