namespace SolraDex.AlyCE.UI.Common.Components.Controls
{
  using System.Collections.Generic;
  using SolraDex.AlyCE.UI.Common.Components.Shortcuts;

  /// <summary>
  /// Says whether a command runs as an operation, and which shortcuts trigger it.
  /// </summary>
  public interface ISupportsOperation
  {
    /// <summary>
    /// True se il comando deve essere eseguito come operazione
    /// </summary>
    bool IsOperation { get; }

    /// <summary>
    /// Restituisce la collezione di oggetti che specificano lo shortcuts relativi all'operazione
    /// </summary>
    IEnumerable<BaseShortcut> Shortcuts { get; }
  }
}
