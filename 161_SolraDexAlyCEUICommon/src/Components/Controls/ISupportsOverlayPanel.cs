/*
 * Overlay parent that gives its panel handler, its absolute position and the panel position.
 */
namespace SolraDex.AlyCE.UI.Common.Components.Controls
{
  using System.Windows;

  public interface ISupportsOverlayPanel
  {
    ICanHandleOverlayPanel Handler { get; }
    Point AbsolutePos { get; }
    Point PanelPosition { get; }
  }
}
