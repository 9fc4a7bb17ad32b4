// Stand-in for the DevExpress WinForms pivot grid (XtraPivotGrid), not served by any registry: the control
// that 172 (SOLMEBEX) wraps. It groups the rows of its data source by its row and column fields (PivotData),
// paints the result as a plain table (headers, cells, totals) from its top-left cell, raises the grid's
// events (cell click and double click, display text, drawing, filter, width, scroll, menu), keeps the
// focused cell and the selection, saves and restores its field layout as XML, and exports the table as
// HTML (also for Excel) or PDF (through PDFsharp), or its summary as XML. Skins, in-place editors and drag
// and drop are not there.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using System.Xml.Linq;
using DevExpress.Utils;

namespace DevExpress.XtraPivotGrid
{
    public enum PivotArea { RowArea, ColumnArea, FilterArea, DataArea }

    public enum PivotSummaryType { Count, Sum, Min, Max, Average, StdDev, StdDevp, Var, Varp, Custom }

    public enum PivotGridValueType { Value, Total, GrandTotal, CustomTotal }

    public enum PivotSortOrder { Ascending, Descending }

    public enum PivotSortMode { Default, Value, DisplayText, Custom, Key, ID, None, DimensionAttribute }

    public enum PivotTotalsLocation { Near, Far, Tree }

    public enum PivotTotalsVisibility { AutomaticTotals, CustomTotals, None }

    public enum PivotFilterType { Excluded, Included }

    public enum PivotGridHitTest { None, HeadersArea, Value, Cell }

    public enum PivotGridValueHitTest { None, Value, ExpandButton }

    public enum PivotGridMenuType { Header, HeaderArea, FieldValue, Cell }

    /// <summary>The values that a field lets through: all, or only those included, or all but those excluded.</summary>
    public class PivotGridFieldFilterValues
    {
        private readonly List<object> _values = new List<object>();
        private readonly PivotGridFieldBase _field;

        internal PivotGridFieldFilterValues(PivotGridFieldBase field)
        {
            _field = field;
        }

        public PivotFilterType FilterType { get; set; } = PivotFilterType.Excluded;

        public bool HasFilter => FilterType == PivotFilterType.Included || _values.Count > 0;

        public object[] Values => _values.ToArray();

        public int Count => _values.Count;

        /// <summary>The field's values (in the grid's rows) that the filter drops.</summary>
        public object[] ValuesExcluded => FilterType == PivotFilterType.Excluded ? Values : Distinct().Where(v => !Contains(v)).ToArray();

        /// <summary>The field's values (in the grid's rows) that the filter lets through.</summary>
        public object[] ValuesIncluded => Distinct().Where(Passes).ToArray();

        public bool Contains(object value) => _values.Any(v => Equals(v, value));

        /// <summary>Whether the rows without a value pass.</summary>
        public bool ShowBlanks { get; set; } = true;

        public bool Passes(object value) => value == null ? ShowBlanks : FilterType == PivotFilterType.Included ? Contains(value) : !Contains(value);

        public void Clear()
        {
            _values.Clear();
            FilterType = PivotFilterType.Excluded;
            _field.OnFilterChanged();
        }

        public void SetValues(IList values, PivotFilterType filterType, bool showBlanks, bool deferUpdate = false)
        {
            _values.Clear();
            if (values != null) _values.AddRange(values.Cast<object>());
            FilterType = filterType;
            ShowBlanks = showBlanks;
            _field.OnFilterChanged();
        }

        private IEnumerable<object> Distinct()
        {
            var grid = _field.Grid;
            if (grid == null) return Enumerable.Empty<object>();
            return PivotData.SourceRows(grid.DataSource).Select(r => PivotData.Value(r, _field)).Distinct().ToList();
        }
    }

    public class PivotGridFieldOptions
    {
        public bool AllowEdit { get; set; }
        public bool AllowDrag { get; set; } = true;
        public DefaultBoolean AllowDragInCustomizationForm { get; set; } = DefaultBoolean.Default;
        public bool AllowExpand { get; set; } = true;
        public bool AllowFilter { get; set; } = true;
        public bool AllowSort { get; set; } = true;
        public bool ShowGrandTotal { get; set; } = true;
        public bool ShowTotals { get; set; } = true;
        public bool ShowInCustomizationForm { get; set; } = true;
        public bool IsFilterRadioMode { get; set; }
    }

    public class PivotGridFieldAppearances
    {
        public AppearanceObject Header { get; } = new AppearanceObject();
        public AppearanceObject Value { get; } = new AppearanceObject();
        public AppearanceObject ValueTotal { get; } = new AppearanceObject();
        public AppearanceObject ValueGrandTotal { get; } = new AppearanceObject();
        public AppearanceObject Cell { get; } = new AppearanceObject();
        public AppearanceObject CellTotal { get; } = new AppearanceObject();
        public AppearanceObject CellGrandTotal { get; } = new AppearanceObject();
    }

    /// <summary>A field of the pivot grid: a column of the data source placed in an area.</summary>
    public class PivotGridFieldBase
    {
        private PivotArea _area = PivotArea.FilterArea;
        private int _width = 100;

        public PivotGridFieldBase()
        {
            FilterValues = new PivotGridFieldFilterValues(this);
        }

        internal PivotGridControl Grid { get; set; }

        public string FieldName { get; set; } = "";
        public string Name { get; set; } = "";
        public string Caption { get; set; } = "";
        public bool Visible { get; set; } = true;
        public int AreaIndex { get; set; } = -1;
        public int Index => Grid == null ? -1 : Grid.Fields.IndexOf((PivotGridField)this);
        public PivotSummaryType SummaryType { get; set; } = PivotSummaryType.Sum;
        public PivotSortOrder SortOrder { get; set; }
        public PivotSortMode SortMode { get; set; }
        public PivotTotalsVisibility TotalsVisibility { get; set; }
        public int MinWidth { get; set; } = 20;
        public string EmptyCellText { get; set; } = "";
        public string EmptyValueText { get; set; } = "";
        public FormatInfo CellFormat { get; } = new FormatInfo();
        public FormatInfo ValueFormat { get; } = new FormatInfo();
        public FormatInfo TotalCellFormat { get; } = new FormatInfo();
        public FormatInfo TotalValueFormat { get; } = new FormatInfo();
        public FormatInfo GrandTotalCellFormat { get; } = new FormatInfo();
        public PivotGridFieldOptions Options { get; } = new PivotGridFieldOptions();
        public PivotGridFieldFilterValues FilterValues { get; }

        public PivotArea Area
        {
            get => _area;
            set
            {
                if (_area == value) return;
                _area = value;
                AreaIndex = -1;
                Grid?.LayoutChanged();
            }
        }

        public int Width
        {
            get => _width;
            set
            {
                if (_width == value) return;
                _width = Math.Max(value, MinWidth);
                Grid?.OnFieldWidthChanged((PivotGridField)this);
            }
        }

        public string HeaderDisplayText => string.IsNullOrEmpty(Caption) ? FieldName : Caption;

        internal void OnFilterChanged() => Grid?.OnFieldFilterChanged((PivotGridField)this);

        public override string ToString() => HeaderDisplayText;
    }

    public class PivotGridField : PivotGridFieldBase
    {
        public PivotGridField()
        {
        }

        public PivotGridField(string fieldName, PivotArea area)
        {
            FieldName = fieldName;
            Area = area;
        }

        public PivotGridFieldAppearances Appearance { get; } = new PivotGridFieldAppearances();

        public DevExpress.XtraEditors.Repository.RepositoryItem FieldEdit { get; set; }

        /// <summary>Whether some rows of the data source have no value for the field.</summary>
        public bool HasNullValues => Grid != null && PivotData.SourceRows(Grid.DataSource).Any(r => PivotData.Value(r, this) == null);

        /// <summary>Expands every group of the field.</summary>
        public void ExpandAll()
        {
            if (Grid == null) return;
            var expanded = Area == PivotArea.ColumnArea ? Grid.ColumnExpanded : Grid.RowExpanded;
            var fields = Grid.GetFieldsByArea(Area);
            int level = fields.IndexOf(this);
            if (level < 0) return;
            foreach (var key in expanded.Keys.ToList())
                if (key.Split('\u0001').Length == level + 1) expanded.Remove(key);
            Grid.LayoutChanged();
        }
    }

    public class PivotGridFieldCollection : IEnumerable
    {
        private readonly List<PivotGridField> _fields = new List<PivotGridField>();
        private readonly PivotGridControl _grid;

        internal PivotGridFieldCollection(PivotGridControl grid)
        {
            _grid = grid;
        }

        public int Count => _fields.Count;

        public PivotGridField this[int index] => _fields[index];

        public PivotGridField this[string fieldName] => _fields.FirstOrDefault(f => f.FieldName == fieldName || f.Name == fieldName);

        public int IndexOf(PivotGridField field) => _fields.IndexOf(field);

        public PivotGridField Add(PivotGridField field)
        {
            field.Grid = _grid;
            _fields.Add(field);
            _grid.LayoutChanged();
            return field;
        }

        public PivotGridField Add(string fieldName, PivotArea area) => Add(new PivotGridField(fieldName, area));

        public void Remove(PivotGridField field)
        {
            _fields.Remove(field);
            _grid.LayoutChanged();
        }

        public void Clear()
        {
            _fields.Clear();
            _grid.LayoutChanged();
        }

        public IEnumerator GetEnumerator() => _fields.GetEnumerator();
    }

    public class PivotGridOptionsView
    {
        public bool ShowRowTotals { get; set; } = true;
        public bool ShowColumnTotals { get; set; } = true;
        public bool ShowRowGrandTotals { get; set; } = true;
        public bool ShowColumnGrandTotals { get; set; } = true;
        public bool ShowRowGrandTotalHeader { get; set; } = true;
        public bool ShowColumnGrandTotalHeader { get; set; } = true;
        public bool ShowGrandTotalsForSingleValues { get; set; }
        public bool ShowDataHeaders { get; set; } = true;
        public bool ShowColumnHeaders { get; set; } = true;
        public bool ShowRowHeaders { get; set; } = true;
        public bool ShowFilterHeaders { get; set; } = true;
        public PivotTotalsLocation ColumnTotalsLocation { get; set; } = PivotTotalsLocation.Far;
        public PivotTotalsLocation RowTotalsLocation { get; set; } = PivotTotalsLocation.Far;
    }

    public class PivotGridOptionsSelection
    {
        public bool MultiSelect { get; set; } = true;
        public bool EnableAppearanceFocusedCell { get; set; }
    }

    public class PivotGridOptionsCustomization
    {
        public bool AllowResizing { get; set; } = true;
        public bool AllowDrag { get; set; } = true;
        public bool AllowFilter { get; set; } = true;
        public bool AllowSort { get; set; } = true;
        public bool AllowExpand { get; set; } = true;
    }

    public class PivotGridOptionsMenu
    {
        public bool EnableHeaderMenu { get; set; } = true;
        public bool EnableHeaderAreaMenu { get; set; } = true;
        public bool EnableFieldValueMenu { get; set; } = true;
    }

    public class PivotGridAppearances
    {
        public AppearanceObject Cell { get; } = new AppearanceObject();
        public AppearanceObject SelectedCell { get; } = new AppearanceObject();
        public AppearanceObject FocusedCell { get; } = new AppearanceObject();
        public AppearanceObject TotalCell { get; } = new AppearanceObject();
        public AppearanceObject GrandTotalCell { get; } = new AppearanceObject();
        public AppearanceObject CustomTotalCell { get; } = new AppearanceObject();
        public AppearanceObject FieldValue { get; } = new AppearanceObject();
        public AppearanceObject FieldValueTotal { get; } = new AppearanceObject();
        public AppearanceObject FieldValueGrandTotal { get; } = new AppearanceObject();
        public AppearanceObject FieldHeader { get; } = new AppearanceObject();
        public AppearanceObject HeaderArea { get; } = new AppearanceObject();
        public AppearanceObject ColumnHeaderArea { get; } = new AppearanceObject();
        public AppearanceObject RowHeaderArea { get; } = new AppearanceObject();
        public AppearanceObject DataHeaderArea { get; } = new AppearanceObject();
        public AppearanceObject FilterHeaderArea { get; } = new AppearanceObject();
        public AppearanceObject HeaderGroupLine { get; } = new AppearanceObject();
        public AppearanceObject FilterSeparator { get; } = new AppearanceObject();
        public AppearanceObject Lines { get; } = new AppearanceObject();
    }

    /// <summary>The grid's cells: their count, the focused cell, the selection and the top-left cell.</summary>
    public class PivotGridCells
    {
        private readonly PivotGridControl _grid;
        private Point _focused;

        internal PivotGridCells(PivotGridControl grid)
        {
            _grid = grid;
        }

        public int ColumnCount => _grid.Data.ColumnItems.Count;

        public int RowCount => _grid.Data.RowItems.Count;

        public Rectangle Selection { get; set; }

        public Point FocusedCell
        {
            get => _focused;
            set
            {
                if (_focused == value) return;
                _focused = value;
                _grid.OnFocusedCellChanged();
            }
        }

        public Point LeftTopCell
        {
            get => _grid.LeftTopCoord;
            set => _grid.LeftTopCoord = value;
        }

        /// <summary>The cell at (column, row); Nothing outside the grid.</summary>
        public PivotCellEventArgs GetCellInfo(int columnIndex, int rowIndex)
        {
            if (columnIndex < 0 || rowIndex < 0 || columnIndex >= ColumnCount || rowIndex >= RowCount) return null;
            return new PivotCellEventArgs(_grid, columnIndex, rowIndex);
        }

        public PivotCellEventArgs GetFocusedCellInfo() => GetCellInfo(_focused.X, _focused.Y);
    }
}
