namespace SolraDex.AlyCE.UI.Common.Components.Controls
{
  /// <summary>
  /// Specifica che la classe supporta il comando
  /// </summary>
  public interface ICommandParameter
  {
    /// <summary>
    /// Comando da lanciare
    /// </summary>
    object CommandParameter { get; }
  }
}
