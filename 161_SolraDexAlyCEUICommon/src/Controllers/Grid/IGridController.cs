/*
 * Grid controller contract that adds data reload and a set of Send calls to the base controller,
 * each pushing one kind of grid change such as cell values, column and band visibility, filters,
 * tree expansion, footers, auto search or formatting.
 */
namespace SolraDex.AlyCE.UI.Common.Controllers.Grid
{
  using SolraDex.AlyCE.UI.Common.Components.Controls;
  using SolraDex.AlyCE.UI.Common.Components.Controls.Grid;
  using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Bands;
  using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Columns;
  using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Format;

  public interface IGridController : IBaseController, ICanHandleGestioniCollegate, ICanComputeLayoutDataUpdates
  {
    void ReloadData();
    void SendCellChange();
    void SendCellValue(IRow row, ICol col);
    void SendPanelGroupVisible(bool visible);
    void SendAutoSearchStatus(bool active);
    void SendPanelBands(bool visible);
    /// <summary>
    /// colDest defaults to null, so callers may give only the column and the target band.
    /// </summary>
    void SendColumnMoveToBand(BaseColumn col, BaseBand band, BaseColumn colDest = null);
    void SendLayout();
    void SendBandVisible(BaseBand band, bool visible);
    void SendColumnVisible(BaseColumn col, bool b);
    void SendBandFissa(BaseBand band);
    void SendColumnFiltri(BaseColumn col);
    void SendColumnFiltriStatus(BaseColumn col);
    void SendColumnsAllFiltriStatus(bool status);
    /// <summary>
    /// The three tree-status calls differ only in scope: all rows, one level, or the branch of one
    /// row.
    /// </summary>
    void SendRowsStatusAll(BRIRENEXGrid.TreeStatus status);
    void SendRowsStatusLevel(BRIRENEXGrid.TreeStatus status, int level);
    void SendRowStatusRamo(BRIRENEXGrid.TreeStatus status, IRow row);
    void SendColumnEditable(BaseColumn baseColumn);
    void SendRowTopVisible(long idRow);
    void SendFooterVisible(bool visible);
    void SendFooterColumnVisible(BaseColumn col);
    void SendAutoSearchText(IRow row, BaseColumn column, string autoSearchText);
    void SendFormat(IFormat format);
  }
}
