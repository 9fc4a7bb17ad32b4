// Stand-in for the DevExpress pivot grid's view information (see PivotGridControl.cs): the header cells of
// the row and column areas as the grid lays them out, one cell per field level over the columns (or rows)
// that share its value, totals and collapsed groups spanning the levels below them. The host's web renderer
// reads it through the grid's non-public ViewInfo property.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using DevExpress.XtraPivotGrid.Data;
using DevExpress.XtraPivotGrid.ViewInfo;

namespace DevExpress.XtraPivotGrid
{
    public partial class PivotGridControl
    {
        internal PivotGridViewInfo ViewInfo
        {
            get
            {
                var data = Data;
                var info = new PivotGridViewInfo();
                info.Add(AreaViewInfo(PivotArea.ColumnArea, data.ColumnItems, data.ColumnFields, data.DataFields.Count > 1));
                info.Add(AreaViewInfo(PivotArea.RowArea, data.RowItems, data.RowFields, false));
                return info;
            }
        }

        private PivotFieldsAreaViewInfo AreaViewInfo(PivotArea area, List<PivotItem> items, List<PivotGridField> fields, bool dataLevel)
        {
            var result = new PivotFieldsAreaViewInfo(area);
            int levels = Math.Max(1, fields.Count);
            int last = levels - 1 + (dataLevel ? 1 : 0);
            var expanded = area == PivotArea.RowArea ? RowExpanded : ColumnExpanded;
            for (int level = 0; level < levels; level++)
            {
                int i = 0;
                while (i < items.Count)
                {
                    var item = items[i];
                    bool spans = item.Type == PivotGridValueType.GrandTotal || item.Level <= level;
                    if (item.Type == PivotGridValueType.GrandTotal && level > 0 || item.Level < level && item.Type != PivotGridValueType.GrandTotal)
                    {
                        i++;
                        continue;
                    }
                    int j = i + 1;
                    while (j < items.Count && SameCell(items[i], items[j], level)) j++;
                    int end = item.Type == PivotGridValueType.GrandTotal || item.Type == PivotGridValueType.Total && item.Level == level || item.Level == level && level < levels - 1
                        ? levels - 1 : level;
                    string key = string.Join("\u0001", item.Values.Take(level + 1).Select(v => Convert.ToString(v)));
                    bool canExpand = fields.Count > 0 && level < fields.Count - 1 && item.Type == PivotGridValueType.Value;
                    var valueItem = fields.Count > 0 && item.Type == PivotGridValueType.Value ? new PivotFieldCellValueItem() : new PivotFieldValueItem();
                    valueItem.MinLastLevelIndex = i;
                    valueItem.MaxLastLevelIndex = j - 1;
                    valueItem.IsTotal = item.Type != PivotGridValueType.Value;
                    valueItem.TotalsCount = item.Type == PivotGridValueType.GrandTotal ? 3 : item.Type == PivotGridValueType.Total ? 1 : 0;
                    var text = area == PivotArea.ColumnArea ? ColumnHeaderText(i, level) : ValueDisplayText(area, i, fields.Count == 0 ? -1 : level);
                    result.Add(new PivotFieldsAreaCellViewInfo(this, area, key, valueItem, level, end, text, canExpand, expanded)
                    {
                        ChildIndex = result.ChildCount,
                        IsLastFieldLevel = end == levels - 1 && !dataLevel,
                    });
                    i = j;
                }
            }
            if (dataLevel)
            {
                for (int i = 0; i < items.Count; i++)
                {
                    var valueItem = new PivotFieldValueItem { MinLastLevelIndex = i, MaxLastLevelIndex = i };
                    result.Add(new PivotFieldsAreaCellViewInfo(this, area, "", valueItem, levels, levels, items[i].DataField?.HeaderDisplayText ?? "", false, expanded)
                    {
                        ChildIndex = result.ChildCount,
                        IsLastFieldLevel = true,
                    });
                }
            }
            return result;
        }

        private static bool SameCell(PivotItem a, PivotItem b, int level)
        {
            if (a.Type == PivotGridValueType.GrandTotal) return b.Type == PivotGridValueType.GrandTotal;
            if (b.Type == PivotGridValueType.GrandTotal) return false;
            if (a.Level == level && a.Type == PivotGridValueType.Total) return b.Level == level && b.Type == PivotGridValueType.Total && SamePrefix(a, b, level);
            if (b.Level == level && b.Type == PivotGridValueType.Total) return false;
            if (b.Level < level) return false;
            return SamePrefix(a, b, level);
        }

        private static bool SamePrefix(PivotItem a, PivotItem b, int level)
        {
            for (int k = 0; k <= level; k++)
                if (!Equals(a.Values[k], b.Values[k])) return false;
            return true;
        }
    }
}

namespace DevExpress.XtraPivotGrid.Data
{
    /// <summary>A header value of the layout: the last-level columns (or rows) it covers.</summary>
    public class PivotFieldValueItem
    {
        public int MinLastLevelIndex { get; internal set; }
        public int MaxLastLevelIndex { get; internal set; }
        public int SpanCount => MaxLastLevelIndex - MinLastLevelIndex + 1;
        public bool IsTotal { get; internal set; }
        public int TotalsCount { get; internal set; }

        /// <summary>The field levels that the value spans.</summary>
        public int CellLevelCount { get; internal set; } = 1;
    }

    /// <summary>A header value of a field (not a total or a data header).</summary>
    public class PivotFieldCellValueItem : PivotFieldValueItem
    {
    }
}

namespace DevExpress.XtraPivotGrid.ViewInfo
{
    public class BaseViewInfo
    {
        private readonly List<BaseViewInfo> _children = new List<BaseViewInfo>();

        public int ChildCount => _children.Count;

        public BaseViewInfo GetChild(int index) => _children[index];

        internal void Add(BaseViewInfo child) => _children.Add(child);

        public Rectangle Bounds { get; internal set; }

        public int Width => Bounds.Width;
    }

    public class PivotGridViewInfo : BaseViewInfo
    {
    }

    public class PivotFieldsAreaViewInfo : BaseViewInfo
    {
        internal PivotFieldsAreaViewInfo(PivotArea area)
        {
            Area = area;
        }

        public PivotArea Area { get; }
    }

    /// <summary>A header cell of the row or column area.</summary>
    public class PivotFieldsAreaCellViewInfo : BaseViewInfo
    {
        private readonly PivotGridControl _grid;
        private readonly string _key;
        private readonly Dictionary<string, bool> _expanded;

        internal PivotFieldsAreaCellViewInfo(PivotGridControl grid, PivotArea area, string key, PivotFieldValueItem item, int level, int endLevel,
            string text, bool canExpand, Dictionary<string, bool> expanded)
        {
            _grid = grid;
            _key = key;
            _expanded = expanded;
            Area = area;
            Item = item;
            Level = level;
            EndLevel = endLevel;
            DisplayText = text;
            CollapsedButton = canExpand ? new object() : null;
            item.CellLevelCount = endLevel - level + 1;
        }

        public PivotArea Area { get; }
        public PivotFieldValueItem Item { get; }
        public int Level { get; }
        public int EndLevel { get; }
        public int CellLevelCount => EndLevel - Level + 1;
        public int ChildIndex { get; internal set; }
        public bool IsLastFieldLevel { get; internal set; }
        public string DisplayText { get; }

        /// <summary>The expand button of a group with inner levels (Nothing for the others).</summary>
        public object CollapsedButton { get; }

        public bool IsCollapsed => CollapsedButton != null && _expanded.TryGetValue(_key, out var e) && !e;

        public void ChangeExpanded()
        {
            if (CollapsedButton == null) return;
            _expanded[_key] = IsCollapsed;
            _grid.LayoutChanged();
        }
    }

    /// <summary>A data cell of the grid as laid out.</summary>
    public class PivotCellViewInfo : BaseViewInfo
    {
        internal PivotCellViewInfo(PivotCellEventArgs cell)
        {
            Cell = cell;
        }

        internal PivotCellEventArgs Cell { get; }

        public PivotGridField DataField => Cell.DataField;

        public int ColumnIndex => Cell.ColumnIndex;

        public int RowIndex => Cell.RowIndex;

        public PivotGridField ColumnField => Cell.ColumnField;

        public PivotGridField RowField => Cell.RowField;

        public int ColumnFieldIndex => Cell.ColumnFieldIndex;

        public int RowFieldIndex => Cell.RowFieldIndex;

        public object GetFieldValue(PivotGridField field) => Cell.GetFieldValue(field);
    }
}
