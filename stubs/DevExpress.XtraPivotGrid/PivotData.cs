// Stand-in for the DevExpress pivot grid's data engine: from the rows of the data source (a DataTable or a
// DataView) it builds the row and column headers out of the distinct values of the row and column fields
// (sorted, with subtotals and grand totals as the view options ask, collapsed groups shown as one line),
// and each cell's summary (sum, count, min, max, average) of the data field over the rows that fall in it.
// Filter values of the fields drop rows before anything is grouped.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Linq;

namespace DevExpress.XtraPivotGrid
{
    /// <summary>One header line of the row or column area: its field values and what kind of line it is.</summary>
    internal sealed class PivotItem
    {
        public object[] Values;
        public int Level;
        public PivotGridValueType Type;
        public PivotGridField DataField;

        public string Key => string.Join("\u0001", Values.Take(Level + 1).Select(v => Convert.ToString(v)));
    }

    internal sealed class PivotData
    {
        private readonly PivotGridControl _grid;
        public List<DataRow> Rows = new List<DataRow>();
        public List<PivotItem> RowItems = new List<PivotItem>();
        public List<PivotItem> ColumnItems = new List<PivotItem>();
        public List<PivotGridField> RowFields = new List<PivotGridField>();
        public List<PivotGridField> ColumnFields = new List<PivotGridField>();
        public List<PivotGridField> DataFields = new List<PivotGridField>();

        public PivotData(PivotGridControl grid)
        {
            _grid = grid;
        }

        public static IEnumerable<DataRow> SourceRows(object source)
        {
            if (source is DataTable table) return table.DefaultView.Cast<DataRowView>().Select(v => v.Row);
            if (source is DataView view) return view.Cast<DataRowView>().Select(v => v.Row);
            if (source is DataSet set && set.Tables.Count > 0) return set.Tables[0].DefaultView.Cast<DataRowView>().Select(v => v.Row);
            if (source is IEnumerable list) return list.OfType<DataRowView>().Select(v => v.Row);
            return Enumerable.Empty<DataRow>();
        }

        public static object Value(DataRow row, PivotGridFieldBase field)
        {
            if (field == null || !row.Table.Columns.Contains(field.FieldName)) return null;
            var value = row[field.FieldName];
            return value is DBNull ? null : value;
        }

        public void Build()
        {
            RowFields = _grid.GetFieldsByArea(PivotArea.RowArea);
            ColumnFields = _grid.GetFieldsByArea(PivotArea.ColumnArea);
            DataFields = _grid.GetFieldsByArea(PivotArea.DataArea);
            Rows = SourceRows(_grid.DataSource).Where(r => _grid.Fields.Cast<PivotGridField>().All(f => f.FilterValues.Passes(Value(r, f)))).ToList();

            var view = _grid.OptionsView;
            RowItems = Items(RowFields, view.ShowRowTotals, view.ShowRowGrandTotals, PivotTotalsLocation.Far, _grid.RowExpanded);
            var columns = Items(ColumnFields, view.ShowColumnTotals, view.ShowColumnGrandTotals, view.ColumnTotalsLocation, _grid.ColumnExpanded);
            ColumnItems = new List<PivotItem>();
            foreach (var c in columns)
            {
                if (DataFields.Count == 0) ColumnItems.Add(c);
                foreach (var d in DataFields)
                    ColumnItems.Add(new PivotItem { Values = c.Values, Level = c.Level, Type = c.Type, DataField = d });
            }
        }

        private List<PivotItem> Items(List<PivotGridField> fields, bool totals, bool grandTotals, PivotTotalsLocation location, Dictionary<string, bool> expanded)
        {
            var result = new List<PivotItem>();
            if (fields.Count > 0)
            {
                Group(fields, 0, Rows, new object[fields.Count], totals, location, expanded, result);
            }
            if (fields.Count == 0 || grandTotals)
            {
                result.Add(new PivotItem { Values = new object[fields.Count], Level = -1, Type = PivotGridValueType.GrandTotal });
            }
            return result;
        }

        private void Group(List<PivotGridField> fields, int level, List<DataRow> rows, object[] prefix, bool totals,
            PivotTotalsLocation location, Dictionary<string, bool> expanded, List<PivotItem> result)
        {
            var field = fields[level];
            var groups = rows.GroupBy(r => Value(r, field) ?? DBNull.Value).Select(g => g.Key is DBNull ? null : g.Key).ToList();
            groups.Sort((a, b) => _grid.CompareValues(field, a, b));
            foreach (var value in groups)
            {
                var values = (object[])prefix.Clone();
                values[level] = value;
                var item = new PivotItem { Values = values, Level = level, Type = PivotGridValueType.Value };
                var inGroup = rows.Where(r => Equals(Value(r, field), value)).ToList();
                bool open = level < fields.Count - 1 && (!expanded.TryGetValue(item.Key, out var e) || e);
                if (!open)
                {
                    result.Add(item);
                    continue;
                }
                var total = new PivotItem { Values = values, Level = level, Type = PivotGridValueType.Total };
                if (totals && location == PivotTotalsLocation.Near) result.Add(total);
                Group(fields, level + 1, inGroup, values, totals, location, expanded, result);
                if (totals && location != PivotTotalsLocation.Near) result.Add(total);
            }
        }

        /// <summary>The keys of the groups that have inner levels (every level but the last).</summary>
        public IEnumerable<string> RowGroups(List<PivotGridField> fields)
        {
            var rows = SourceRows(_grid.DataSource).ToList();
            var keys = new HashSet<string>();
            for (int level = 0; level < fields.Count - 1; level++)
                foreach (var r in rows)
                    keys.Add(string.Join("\u0001", fields.Take(level + 1).Select(f => Convert.ToString(Value(r, f)))));
            return keys;
        }

        public static bool Matches(DataRow row, PivotItem item, List<PivotGridField> fields)
        {
            if (item.Type == PivotGridValueType.GrandTotal) return true;
            for (int i = 0; i <= item.Level && i < fields.Count; i++)
            {
                if (!Equals(Value(row, fields[i]), item.Values[i])) return false;
            }
            return true;
        }

        public List<DataRow> CellRows(int column, int row)
        {
            var r = RowItems[row];
            var c = ColumnItems[column];
            return Rows.Where(x => Matches(x, r, RowFields) && Matches(x, c, ColumnFields)).ToList();
        }

        public object CellValue(int column, int row)
        {
            var data = ColumnItems[column].DataField;
            if (data == null) return null;
            return Summary(CellRows(column, row).Select(x => Value(x, data)).Where(v => v != null).ToList(), data.SummaryType);
        }

        public static object Summary(List<object> values, PivotSummaryType type)
        {
            switch (type)
            {
                case PivotSummaryType.Count:
                    return values.Count;
                case PivotSummaryType.Min:
                    return values.Count == 0 ? null : values.OrderBy(v => v, Comparer<object>.Create(CompareObjects)).First();
                case PivotSummaryType.Max:
                    return values.Count == 0 ? null : values.OrderBy(v => v, Comparer<object>.Create(CompareObjects)).Last();
                case PivotSummaryType.Average:
                    return values.Count == 0 ? null : (object)(values.Sum(v => Convert.ToDecimal(v)) / values.Count);
                default:
                    return values.Count == 0 ? null : (object)values.Sum(v => Convert.ToDecimal(v));
            }
        }

        public static int CompareObjects(object a, object b)
        {
            if (a == null) return b == null ? 0 : -1;
            if (b == null) return 1;
            if (a.GetType() == b.GetType() && a is IComparable ca) return ca.CompareTo(b);
            try { return Convert.ToDecimal(a).CompareTo(Convert.ToDecimal(b)); }
            catch (Exception) { return string.Compare(Convert.ToString(a), Convert.ToString(b), StringComparison.CurrentCulture); }
        }
    }
}
