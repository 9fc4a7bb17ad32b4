/*
 * A grid cell is only the pair of its row and its column.
 */
namespace SolraDex.AlyCE.UI.Common.Components.Controls.Grid
{
  using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Columns;

  public interface ICell
  {
    IRow Row { get; }
    ICol Column { get; }
  }
}
