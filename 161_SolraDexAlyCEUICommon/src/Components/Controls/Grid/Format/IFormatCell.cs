namespace SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Format
{
  using SolraDex.AlyCE.UI.Common.Components.Controls.Grid;

  /// <summary>
  /// Decora una cella che ha valore valido di formattatore.
  /// </summary>
  public interface IFormatCell : IFormat
  {
    /// <summary>
    /// La cella formattata.
    /// </summary>
    ICell Cell { get; }
  }
}
