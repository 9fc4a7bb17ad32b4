namespace SolraDex.AlyCE.UI.Common.Components.Controls
{
  /// <summary>
  /// Interfaccia base per gli elementi che supportano la scrittura da parte dell'utente
  /// </summary>
  public interface ISupportsValidationPath
  {
    /// <summary>
    /// ValidationPath applicato al control
    /// </summary>
    string ValidationPath { get; }
  }
}
