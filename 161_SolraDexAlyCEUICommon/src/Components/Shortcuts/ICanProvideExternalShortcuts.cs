/*
 * Exposes shortcuts that can be handed to other components.
 */
namespace SolraDex.AlyCE.UI.Common.Components.Shortcuts
{
  using System.Collections.Generic;

  public interface ICanProvideExternalShortcuts
  {
    IEnumerable<BaseShortcut> ExternalShortcuts { get; }
  }
}
