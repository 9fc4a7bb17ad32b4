// Stand-in for the DevExpress pivot grid's event arguments, drill-down rows and summary data source (see
// PivotGridControl.cs): a cell's place, value, field values and source rows, read from the grid's data.
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Xml.Linq;
using DevExpress.Utils;

namespace DevExpress.XtraPivotGrid
{
    /// <summary>A cell of the grid: its indexes, value, data field and the values of its row and column fields.</summary>
    public class PivotCellEventArgs : EventArgs
    {
        private readonly PivotGridControl _grid;
        private readonly PivotItem _row;
        private readonly PivotItem _column;

        internal PivotCellEventArgs(PivotGridControl grid, int columnIndex, int rowIndex)
        {
            _grid = grid;
            ColumnIndex = columnIndex;
            RowIndex = rowIndex;
            _row = grid.Data.RowItems[rowIndex];
            _column = grid.Data.ColumnItems[columnIndex];
        }

        public int ColumnIndex { get; }
        public int RowIndex { get; }

        public object Value => _grid.Data.CellValue(ColumnIndex, RowIndex);

        public object SummaryValue => Value;

        public string DisplayText => _grid.CellDisplayText(ColumnIndex, RowIndex);

        public PivotGridField DataField => _column.DataField;

        public PivotGridValueType RowValueType => _row.Type;

        public PivotGridValueType ColumnValueType => _column.Type;

        public PivotGridField RowField => _row.Level >= 0 && _row.Level < _grid.Data.RowFields.Count ? _grid.Data.RowFields[_row.Level] : null;

        public PivotGridField ColumnField => _column.Level >= 0 && _column.Level < _grid.Data.ColumnFields.Count ? _grid.Data.ColumnFields[_column.Level] : null;

        public int RowFieldIndex => _row.Level;

        public int ColumnFieldIndex => _column.Level;

        public bool Focused => _grid.Cells.FocusedCell == new Point(ColumnIndex, RowIndex);

        public bool Selected => _grid.Cells.Selection.Contains(ColumnIndex, RowIndex);

        /// <summary>The value of a row or column field at this cell (Nothing above the cell's level).</summary>
        public object GetFieldValue(PivotGridField field)
        {
            int i = _grid.Data.RowFields.IndexOf(field);
            if (i >= 0) return i <= _row.Level ? _row.Values[i] : null;
            i = _grid.Data.ColumnFields.IndexOf(field);
            if (i >= 0) return i <= _column.Level ? _column.Values[i] : null;
            return null;
        }

        public PivotGridField[] GetRowFields() => _grid.Data.RowFields.Take(_row.Level + 1).ToArray();

        public PivotGridField[] GetColumnFields() => _grid.Data.ColumnFields.Take(_column.Level + 1).ToArray();

        /// <summary>The cell as laid out (read by the host's web renderer, by name).</summary>
        internal DevExpress.XtraPivotGrid.ViewInfo.PivotCellViewInfo CellViewInfo => new DevExpress.XtraPivotGrid.ViewInfo.PivotCellViewInfo(this);

        internal PivotGridControl Grid => _grid;

        /// <summary>The source rows summarised in the cell.</summary>
        public PivotDrillDownDataSource CreateDrillDownDataSource() => new PivotDrillDownDataSource(_grid.Data.CellRows(ColumnIndex, RowIndex));
    }

    public delegate void PivotCellEventHandler(object sender, PivotCellEventArgs e);

    public class PivotCellDisplayTextEventArgs : PivotCellEventArgs
    {
        internal PivotCellDisplayTextEventArgs(PivotGridControl grid, int columnIndex, int rowIndex, string text)
            : base(grid, columnIndex, rowIndex)
        {
            DisplayText = text;
        }

        public new string DisplayText { get; set; }
    }

    public delegate void PivotCellDisplayTextEventHandler(object sender, PivotCellDisplayTextEventArgs e);

    public class PivotCustomDrawCellEventArgs : PivotCellEventArgs
    {
        internal PivotCustomDrawCellEventArgs(PivotGridControl grid, int columnIndex, int rowIndex, AppearanceObject appearance, Rectangle bounds, Graphics graphics)
            : base(grid, columnIndex, rowIndex)
        {
            Appearance = appearance;
            Bounds = bounds;
            Graphics = graphics;
        }

        public AppearanceObject Appearance { get; }
        public Rectangle Bounds { get; }
        public Graphics Graphics { get; }
        public bool Handled { get; set; }
    }

    public delegate void PivotCustomDrawCellEventHandler(object sender, PivotCustomDrawCellEventArgs e);

    /// <summary>A header value of the row or column area.</summary>
    public class PivotFieldValueEventArgs : EventArgs
    {
        internal PivotFieldValueEventArgs(PivotGridField field, PivotArea area, object value, PivotGridValueType valueType, int index)
        {
            Field = field;
            Area = area;
            Value = value;
            ValueType = valueType;
            MinIndex = index;
            MaxIndex = index;
        }

        public PivotGridField Field { get; }
        public PivotArea Area { get; }
        public object Value { get; }
        public PivotGridValueType ValueType { get; }
        public int MinIndex { get; }
        public int MaxIndex { get; }
        public bool IsColumn => Area == PivotArea.ColumnArea;

        /// <summary>The index of the header line (the row or column of the value).</summary>
        public int FieldIndex => MinIndex;
    }

    public class PivotFieldDisplayTextEventArgs : PivotFieldValueEventArgs
    {
        internal PivotFieldDisplayTextEventArgs(PivotGridField field, PivotArea area, object value, PivotGridValueType valueType, int index, string text)
            : base(field, area, value, valueType, index)
        {
            DisplayText = text;
        }

        public string DisplayText { get; set; }
    }

    public delegate void PivotFieldDisplayTextEventHandler(object sender, PivotFieldDisplayTextEventArgs e);

    public class PivotCustomDrawFieldValueEventArgs : PivotFieldValueEventArgs
    {
        internal PivotCustomDrawFieldValueEventArgs(PivotGridField field, PivotArea area, object value, PivotGridValueType valueType, int index, string text, AppearanceObject appearance, Rectangle bounds)
            : base(field, area, value, valueType, index)
        {
            DisplayText = text;
            Appearance = appearance;
            Bounds = bounds;
        }

        public string DisplayText { get; }
        public AppearanceObject Appearance { get; }
        public Rectangle Bounds { get; }
        public bool Handled { get; set; }
    }

    public delegate void PivotCustomDrawFieldValueEventHandler(object sender, PivotCustomDrawFieldValueEventArgs e);

    public class PivotFieldEventArgs : EventArgs
    {
        public PivotFieldEventArgs(PivotGridField field)
        {
            Field = field;
        }

        public PivotGridField Field { get; }
    }

    public delegate void PivotFieldEventHandler(object sender, PivotFieldEventArgs e);

    public class PivotCustomDrawFieldHeaderEventArgs : PivotFieldEventArgs
    {
        internal PivotCustomDrawFieldHeaderEventArgs(PivotGridField field, AppearanceObject appearance, Rectangle bounds)
            : base(field)
        {
            Appearance = appearance;
            Bounds = bounds;
        }

        public AppearanceObject Appearance { get; }
        public Rectangle Bounds { get; }
        public bool Handled { get; set; }
    }

    public delegate void PivotCustomDrawFieldHeaderEventHandler(object sender, PivotCustomDrawFieldHeaderEventArgs e);

    public class PivotCustomDrawHeaderAreaEventArgs : EventArgs
    {
        internal PivotCustomDrawHeaderAreaEventArgs(PivotArea area, AppearanceObject appearance, Rectangle bounds)
        {
            Area = area;
            Appearance = appearance;
            Bounds = bounds;
        }

        public PivotArea Area { get; }
        public AppearanceObject Appearance { get; }
        public Rectangle Bounds { get; }
        public bool Handled { get; set; }
    }

    public delegate void PivotCustomDrawHeaderAreaEventHandler(object sender, PivotCustomDrawHeaderAreaEventArgs e);

    public class PivotLeftTopCellChangedEventArgs : EventArgs
    {
        public PivotLeftTopCellChangedEventArgs(Point oldValue, Point newValue)
        {
            OldValue = oldValue;
            NewValue = newValue;
        }

        public Point OldValue { get; }
        public Point NewValue { get; }
    }

    public delegate void PivotLeftTopCellChangedEventHandler(object sender, PivotLeftTopCellChangedEventArgs e);

    public class EditValueChangedEventArgs : PivotCellEventArgs
    {
        public EditValueChangedEventArgs(DevExpress.XtraPivotGrid.ViewInfo.PivotCellViewInfo cellViewInfo, DevExpress.XtraEditors.BaseEdit editor)
            : base(cellViewInfo.Cell.Grid, cellViewInfo.ColumnIndex, cellViewInfo.RowIndex)
        {
            Editor = editor;
        }

        /// <summary>The editor that holds the new value.</summary>
        public DevExpress.XtraEditors.BaseEdit Editor { get; }
    }

    public delegate void EditValueChangedEventHandler(object sender, EditValueChangedEventArgs e);

    public class PivotGridCustomFieldSortEventArgs : EventArgs
    {
        internal PivotGridCustomFieldSortEventArgs(PivotGridField field, object value1, object value2, PivotSortOrder sortOrder)
        {
            Field = field;
            Value1 = value1;
            Value2 = value2;
            SortOrder = sortOrder;
        }

        public PivotGridField Field { get; }
        public object Value1 { get; }
        public object Value2 { get; }
        public PivotSortOrder SortOrder { get; }
        public int Result { get; set; }
        public bool Handled { get; set; }
    }

    public delegate void PivotGridCustomFieldSortEventHandler(object sender, PivotGridCustomFieldSortEventArgs e);

    /// <summary>A header line of the row or column area, which a handler may remove from the layout.</summary>
    public class FieldValueCell
    {
        internal FieldValueCell(PivotItem item, PivotGridField field)
        {
            Item = item;
            Field = field;
        }

        internal PivotItem Item { get; }
        public PivotGridField Field { get; }
        public PivotGridValueType ValueType => Item.Type;
        public object Value => Item.Level >= 0 && Item.Level < Item.Values.Length ? Item.Values[Item.Level] : null;
    }

    public class PivotCustomFieldValueCellsEventArgs : EventArgs
    {
        private readonly PivotGridControl _grid;

        internal PivotCustomFieldValueCellsEventArgs(PivotGridControl grid)
        {
            _grid = grid;
        }

        public int RowCount => _grid.Cells.RowCount;

        public int ColumnCount => _grid.Cells.ColumnCount;

        public int GetCellCount(bool isColumn) => (isColumn ? _grid.Data.ColumnItems : _grid.Data.RowItems).Count;

        public FieldValueCell GetCell(bool isColumn, int index)
        {
            var items = isColumn ? _grid.Data.ColumnItems : _grid.Data.RowItems;
            var fields = isColumn ? _grid.Data.ColumnFields : _grid.Data.RowFields;
            if (index < 0 || index >= items.Count) return null;
            var item = items[index];
            return new FieldValueCell(item, item.Level >= 0 && item.Level < fields.Count ? fields[item.Level] : null);
        }

        public bool Remove(FieldValueCell cell)
        {
            return _grid.Data.RowItems.Remove(cell.Item) || _grid.Data.ColumnItems.Remove(cell.Item);
        }
    }

    public delegate void PivotCustomFieldValueCellsEventHandler(object sender, PivotCustomFieldValueCellsEventArgs e);

    public class PopupMenuShowingEventArgs : EventArgs
    {
        internal PopupMenuShowingEventArgs(PivotGridMenuType menuType, PivotArea area, PivotGridField field, Point point)
        {
            MenuType = menuType;
            Area = area;
            Field = field;
            Point = point;
        }

        public PivotGridMenuType MenuType { get; }
        public PivotArea Area { get; }
        public PivotGridField Field { get; }
        public Point Point { get; }
        public bool Allow { get; set; } = true;
    }

    public delegate void PopupMenuShowingEventHandler(object sender, PopupMenuShowingEventArgs e);

    /// <summary>One source row of a drill-down, by column name or index.</summary>
    public class PivotDrillDownDataRow
    {
        private readonly DataRow _row;

        internal PivotDrillDownDataRow(DataRow row, int index)
        {
            _row = row;
            Index = index;
        }

        public int Index { get; }

        public object this[string column]
        {
            get => _row[column];
            set => _row[column] = value;
        }

        public object this[int column]
        {
            get => _row[column];
            set => _row[column] = value;
        }
    }

    /// <summary>The source rows of a cell.</summary>
    public class PivotDrillDownDataSource
    {
        private readonly List<DataRow> _rows;

        internal PivotDrillDownDataSource(List<DataRow> rows)
        {
            _rows = rows;
        }

        public int RowCount => _rows.Count;

        public PivotDrillDownDataRow this[int index] => new PivotDrillDownDataRow(_rows[index], index);

        public object GetValue(int row, string column) => _rows[row][column];

        public void SetValue(int row, string column, object value) => _rows[row][column] = value ?? DBNull.Value;

        public void SetValue(int row, PivotGridFieldBase field, object value) => SetValue(row, field.FieldName, value);
    }

    /// <summary>The grid's cells as rows: the row and column field values and the data values.</summary>
    public class PivotGridSummaryDataSource
    {
        private readonly DataTable _table;

        internal PivotGridSummaryDataSource(PivotGridControl grid)
        {
            _table = new DataTable("PivotSummary");
            var data = grid.Data;
            foreach (var f in data.RowFields.Concat(data.ColumnFields)) _table.Columns.Add(f.FieldName, typeof(object));
            var dataFields = data.DataFields;
            foreach (var f in dataFields) _table.Columns.Add(f.FieldName, typeof(object));
            foreach (var r in data.RowItems.Where(i => i.Type == PivotGridValueType.Value && i.Level == data.RowFields.Count - 1))
            {
                foreach (var c in data.ColumnItems.Where(i => i.Type == PivotGridValueType.Value && i.Level == data.ColumnFields.Count - 1).GroupBy(i => i.Key).Select(g => g.First()))
                {
                    var row = _table.NewRow();
                    for (int i = 0; i < data.RowFields.Count; i++) row[data.RowFields[i].FieldName] = r.Values[i] ?? DBNull.Value;
                    for (int i = 0; i < data.ColumnFields.Count; i++) row[data.ColumnFields[i].FieldName] = c.Values[i] ?? DBNull.Value;
                    var rows = data.Rows.Where(x => PivotData.Matches(x, r, data.RowFields) && PivotData.Matches(x, c, data.ColumnFields)).ToList();
                    if (rows.Count == 0) continue;
                    foreach (var d in dataFields)
                        row[d.FieldName] = PivotData.Summary(rows.Select(x => PivotData.Value(x, d)).Where(v => v != null).ToList(), d.SummaryType) ?? DBNull.Value;
                    _table.Rows.Add(row);
                }
            }
        }

        public int RowCount => _table.Rows.Count;

        public object GetValue(int row, string column) => _table.Rows[row][column];

        public void ExportToXml(string fileName, bool writeSchema)
        {
            _table.WriteXml(fileName, writeSchema ? XmlWriteMode.WriteSchema : XmlWriteMode.IgnoreSchema);
        }
    }
}
