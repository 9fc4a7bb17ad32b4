/*
 * Grid data source contract: counts, pages and finds rows by id, content or starting text,
 * attaches to and detaches from a grid, records edits, and answers footer, value-list and layout
 * queries for columns.
 */
namespace SolraDex.AlyCE.UI.Common.Components.Controls.Grid
{
  using System;
  using System.Collections.Generic;
  using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Columns;

  /// <summary>
  /// Because it extends ICloneable, a data source can be copied through Clone.
  /// </summary>
  public interface IData : ICloneable
  {
    /// <summary>
    /// Returns a long count, while PageCountItem and page numbers are int.
    /// </summary>
    long Count();

    IList<IRow> GetFirstsVisibleRows();

    IList<IRow> GetPage(int page);

    /// <summary>
    /// Takes a sequence of row ids and returns the matching rows as a list.
    /// </summary>
    IList<IRow> GetRows(IEnumerable<long> idRows);

    void PrepareData(bool dataChanged);

    int PageCountItem { get; }

    IRow GetRowById(long id);

    void SetGrid(BRIRENEXGrid grid);

    void UnsetGrid();

    IEnumerable<IRow> GetAllRows();

    IEnumerable<IRow> GetDatiAttuali();

    IEnumerable<IRow> GetDatiTree();

    void SetEdited(IRow row, ICol col, object value);

    IRow FindRowByContent(object content);

    bool IsEmpty();

    void SetAutoLayout(GridLayout layout, BRIRENEXGrid grid);

    IDictionary<string, string> GetListValuesByColumn(BaseColumn col);

    bool HasFieldAndVisible(string fieldName);

    string GetFieldDescription(string fieldName);

    int GetMaxStringLength(BaseColumn col);

    BRIRENEXGrid.DataLoad GridDataLoad { get; set; }

    object GetColumnFooter(BaseColumn col);

    IRow FindRowStartWith(BaseColumn column, string text, int position);

    IRow FindParentRow(IRow row, int level);

    bool AutoSearchEnabled { get; }

    bool HasFilterInternal { get; }
  }
}
