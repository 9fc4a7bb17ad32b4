namespace SolraDex.AlyCE.UI.Common.Components.Controls
{
  /// <summary>
  /// Interfaccia base per gli elementi abilitati a generare visualizzazione
  /// </summary>
  public interface IItem
  {
    /// <summary>
    /// Descrizione dell'elemento
    /// </summary>
    string Caption { get; }

    /// <summary>
    /// True se l'elemento deve essere visualizzato
    /// </summary>
    bool ItemVisible { get; }

    /// <summary>
    /// True se l'elemento deve essere abilitato
    /// </summary>
    bool ItemEnabled { get; }
  }
}
