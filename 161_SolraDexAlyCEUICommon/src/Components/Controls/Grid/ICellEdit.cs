namespace SolraDex.AlyCE.UI.Common.Components.Controls.Grid
{
  /// <summary>
  /// Interfaccia utilizzata per gestire un evento di editing
  /// </summary>
  public interface ICellEdit : ICell
  {
    /// <summary>
    /// Permette di stabilire se n scartare l'editing
    /// </summary>
    bool Cancel { get; set; }

    /// <summary>
    /// permette di inserire il valore coretto
    /// </summary>
    object Value { get; set; }

    /// <summary>
    /// Permette di certificare la validità del valore inserito
    /// </summary>
    bool Valid { get; set; }

    /// <summary>
    /// Permette di inserire il messaggio di errore relativo ad un valore non valido
    /// </summary>
    string ErrorMessage { get; set; }
  }
}
