/*
 * Component whose shortcuts are set up by an explicit call.
 */
namespace SolraDex.AlyCE.UI.Common.Components.Shortcuts
{
  public interface ICanInitializeShortcuts
  {
    void InitializeShortcuts();
  }
}
