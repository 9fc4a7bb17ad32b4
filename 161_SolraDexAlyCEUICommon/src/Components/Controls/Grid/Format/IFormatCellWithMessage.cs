namespace SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Format
{
  /// <summary>
  /// Formattatore di cella che supporta anche la visualizzazione di un messaggio
  /// al posto del valore della cella.
  /// </summary>
  public interface IFormatCellWithMessage : IFormatCell, IFormat
  {
    /// <summary>
    /// Messaggio da visualizzare, per esempio al posto del valore della cella.
    /// </summary>
    string Message { get; }
  }
}
