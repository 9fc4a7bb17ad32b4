/*
 * Grid column contract: identity, field name, position, visibility, sort, alignment, editing,
 * band, filter and footer settings, plus hooks for converting values and formatting cells.
 */
namespace SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Columns
{
  using System;
  using System.Collections.Generic;
  using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Bands;
  using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Format;

  public interface ICol
  {
    ColumnCollection Parent { get; }
    int Id { get; }
    BRIRENEXGrid.ColumnType ColType { get; }
    string FieldName { get; }
    int Position { get; set; }
    bool Visible { get; set; }
    BRIRENEXGrid.Sort Sort { get; set; }
    string Title { get; set; }
    BRIRENEXGrid.TextAlign TextAlign { get; set; }
    BRIRENEXGrid.TextAlign HeaderAlign { get; set; }
    bool Editable { get; set; }
    BaseBand Band { get; }
    bool FilterEnabled { get; set; }
    GridFooterCalc Footer { get; set; }
    int Width { get; set; }
    /// <summary>
    /// Takes a row and this column and yields a string.
    /// </summary>
    Func<IRow, ICol, string> Convert { get; set; }
    /// <summary>
    /// Maps a cell to a format, whose type also carries font and back colours.
    /// </summary>
    Func<ICell, IFormatCell> CellsFormat { get; set; }
    IDictionary<string, string> Values { get; set; }
    bool ClickImageInOperation { get; }

  }

}
