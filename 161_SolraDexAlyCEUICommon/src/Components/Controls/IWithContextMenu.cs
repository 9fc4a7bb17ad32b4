/*
 * Control exposing a read-only context menu property.
 */
namespace SolraDex.AlyCE.UI.Common.Components.Controls
{
  using SolraDex.AlyCE.UI.Common.Components.Controls.Menu;

  public interface IWithContextMenu
  {
    BRIRENEXContextMenu ContextMenu { get; }
  }
}
