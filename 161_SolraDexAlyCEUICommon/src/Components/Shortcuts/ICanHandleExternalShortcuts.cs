/*
 * Accepts a sequence of shortcuts supplied from outside the component.
 */
namespace SolraDex.AlyCE.UI.Common.Components.Shortcuts
{
  using System.Collections.Generic;

  public interface ICanHandleExternalShortcuts
  {
    void AddExternalShortcuts(IEnumerable<BaseShortcut> externalShortcuts);
  }
}
