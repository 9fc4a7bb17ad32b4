// Stand-in for the DevExpress pivot grid control (see PivotGridControl.cs for what it covers).
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Windows.Forms;
using System.Xml.Linq;
using DevExpress.Utils;
using DevExpress.XtraPivotGrid.Localization;
using DevExpress.XtraPivotGrid.ViewInfo;
using PdfSharp.Drawing;
using PdfSharp.Fonts;
using PdfSharp.Pdf;

namespace DevExpress.XtraPivotGrid
{
    public partial class PivotGridControl : Control, ISupportInitialize
    {
        private const int RowHeight = 20;
        private object _dataSource;
        private PivotData _data;
        private int _updates;
        private Point _leftTop;

        internal readonly Dictionary<string, bool> RowExpanded = new Dictionary<string, bool>();
        internal readonly Dictionary<string, bool> ColumnExpanded = new Dictionary<string, bool>();

        public PivotGridControl()
        {
            Fields = new PivotGridFieldCollection(this);
            Cells = new PivotGridCells(this);
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.UserPaint, true);
            BackColor = Color.White;
        }

        public PivotGridFieldCollection Fields { get; }
        public PivotGridCells Cells { get; }
        public PivotGridOptionsView OptionsView { get; } = new PivotGridOptionsView();
        public PivotGridOptionsSelection OptionsSelection { get; } = new PivotGridOptionsSelection();
        public PivotGridOptionsCustomization OptionsCustomization { get; } = new PivotGridOptionsCustomization();
        public PivotGridOptionsMenu OptionsMenu { get; } = new PivotGridOptionsMenu();
        public PivotGridAppearances Appearance { get; } = new PivotGridAppearances();
        public DevExpress.LookAndFeel.UserLookAndFeel LookAndFeel { get; } = new DevExpress.LookAndFeel.UserLookAndFeel();
        public DevExpress.XtraEditors.Controls.BorderStyles BorderStyle { get; set; }

        public event PivotCellEventHandler CellClick;
        public event PivotCellEventHandler CellDoubleClick;
        public event PivotCellDisplayTextEventHandler CustomCellDisplayText;
        public event PivotCustomDrawCellEventHandler CustomDrawCell;
        public event PivotFieldDisplayTextEventHandler FieldValueDisplayText;
        public event PivotCustomDrawFieldValueEventHandler CustomDrawFieldValue;
        public event PivotCustomDrawFieldHeaderEventHandler CustomDrawFieldHeader;
        public event PivotCustomDrawHeaderAreaEventHandler CustomDrawFieldHeaderArea;
        public event PivotFieldEventHandler FieldFilterChanged;
        public event PivotFieldEventHandler FieldWidthChanged;
        public event PivotLeftTopCellChangedEventHandler LeftTopCellChanged;
        public event EditValueChangedEventHandler EditValueChanged;
        public event PivotGridCustomFieldSortEventHandler CustomFieldSort;
        public event PivotCustomFieldValueCellsEventHandler CustomFieldValueCells;
        public event PopupMenuShowingEventHandler PopupMenuShowing;
        public event EventHandler FocusedCellChanged;

        public object DataSource
        {
            get => _dataSource;
            set
            {
                _dataSource = value;
                RowExpanded.Clear();
                ColumnExpanded.Clear();
                LayoutChanged();
            }
        }

        /// <summary>The grouped data, built again after each change of data, fields or options.</summary>
        internal PivotData Data
        {
            get
            {
                if (_data == null)
                {
                    var data = new PivotData(this);
                    data.Build();
                    _data = data;
                    CustomFieldValueCells?.Invoke(this, new PivotCustomFieldValueCellsEventArgs(this));
                }
                return _data;
            }
        }

        public Point LeftTopCoord
        {
            get => _leftTop;
            set
            {
                var v = new Point(Math.Max(0, Math.Min(value.X, Math.Max(0, Cells.ColumnCount - 1))), Math.Max(0, Math.Min(value.Y, Math.Max(0, Cells.RowCount - 1))));
                if (v == _leftTop) return;
                var old = _leftTop;
                _leftTop = v;
                Invalidate();
                LeftTopCellChanged?.Invoke(this, new PivotLeftTopCellChangedEventArgs(old, v));
            }
        }

        public void BeginInit() => BeginUpdate();

        public void EndInit() => EndUpdate();

        public void BeginUpdate() => _updates++;

        public void EndUpdate()
        {
            if (_updates > 0) _updates--;
            if (_updates == 0) LayoutChanged();
        }

        public void RefreshData() => LayoutChanged();

        /// <summary>Drops the grouped data; it is built again when read.</summary>
        public void LayoutChanged()
        {
            _data = null;
            if (_updates == 0) Invalidate();
        }

        public List<PivotGridField> GetFieldsByArea(PivotArea area)
        {
            var fields = Fields.Cast<PivotGridField>().Where(f => f.Visible && f.Area == area).ToList();
            return fields.OrderBy(f => f.AreaIndex < 0 ? int.MaxValue : f.AreaIndex).ThenBy(f => f.Index).ToList();
        }

        public PivotGridField GetFieldByArea(PivotArea area, int areaIndex)
        {
            var fields = GetFieldsByArea(area);
            return areaIndex >= 0 && areaIndex < fields.Count ? fields[areaIndex] : null;
        }

        /// <summary>The value of a row or column field on the header line with that index.</summary>
        public object GetFieldValue(PivotGridField field, int lastLevelIndex)
        {
            var data = Data;
            int level = data.RowFields.IndexOf(field);
            var items = data.RowItems;
            if (level < 0)
            {
                level = data.ColumnFields.IndexOf(field);
                items = data.ColumnItems;
            }
            if (level < 0 || lastLevelIndex < 0 || lastLevelIndex >= items.Count) return null;
            var item = items[lastLevelIndex];
            return level <= item.Level ? item.Values[level] : null;
        }

        public void ExpandAllRows()
        {
            RowExpanded.Clear();
            LayoutChanged();
        }

        public void CollapseAllRows()
        {
            RowExpanded.Clear();
            var fields = GetFieldsByArea(PivotArea.RowArea);
            foreach (var item in new PivotData(this) { }.RowGroups(fields)) RowExpanded[item] = false;
            LayoutChanged();
        }

        public void ExpandValue(bool isColumn, object[] values) => SetExpanded(isColumn, values, true);

        public void CollapseValue(bool isColumn, object[] values) => SetExpanded(isColumn, values, false);

        private void SetExpanded(bool isColumn, object[] values, bool expanded)
        {
            var key = string.Join("\u0001", values.Select(v => Convert.ToString(v)));
            (isColumn ? ColumnExpanded : RowExpanded)[key] = expanded;
            LayoutChanged();
        }

        internal int CompareValues(PivotGridField field, object a, object b)
        {
            if (field.SortMode == PivotSortMode.Custom && CustomFieldSort != null)
            {
                var e = new PivotGridCustomFieldSortEventArgs(field, a, b, field.SortOrder);
                CustomFieldSort(this, e);
                if (e.Handled) return field.SortOrder == PivotSortOrder.Descending ? -e.Result : e.Result;
            }
            int r = PivotData.CompareObjects(a, b);
            return field.SortOrder == PivotSortOrder.Descending ? -r : r;
        }

        internal string CellDisplayText(int column, int row)
        {
            var data = Data;
            var item = data.ColumnItems[column];
            var value = data.CellValue(column, row);
            var text = value == null ? (item.DataField?.EmptyCellText ?? "") : (item.DataField?.CellFormat ?? new FormatInfo()).GetDisplayText(value);
            if (CustomCellDisplayText != null)
            {
                var e = new PivotCellDisplayTextEventArgs(this, column, row, text);
                CustomCellDisplayText(this, e);
                text = e.DisplayText;
            }
            return text;
        }

        internal string ValueDisplayText(PivotArea area, int index, int level)
        {
            var data = Data;
            var items = area == PivotArea.RowArea ? data.RowItems : data.ColumnItems;
            var fields = area == PivotArea.RowArea ? data.RowFields : data.ColumnFields;
            var item = items[index];
            string text;
            PivotGridField field = level >= 0 && level < fields.Count ? fields[level] : null;
            object value = field != null && level <= item.Level ? item.Values[level] : null;
            if (item.Type == PivotGridValueType.GrandTotal) text = PivotGridLocalizer.GetString(PivotGridStringId.TotalGrand);
            else if (item.Type == PivotGridValueType.Total && level == item.Level) text = Convert.ToString(value) + " " + PivotGridLocalizer.GetString(PivotGridStringId.TotalSum);
            else if (field == null || level > item.Level) text = "";
            else text = value == null ? field.EmptyValueText : field.ValueFormat.GetDisplayText(value);
            if (FieldValueDisplayText != null && field != null)
            {
                var e = new PivotFieldDisplayTextEventArgs(field, area, value, item.Type, index, text);
                FieldValueDisplayText(this, e);
                text = e.DisplayText;
            }
            return text;
        }

        internal void OnFieldFilterChanged(PivotGridField field)
        {
            LayoutChanged();
            FieldFilterChanged?.Invoke(this, new PivotFieldEventArgs(field));
        }

        internal void OnFieldWidthChanged(PivotGridField field)
        {
            Invalidate();
            FieldWidthChanged?.Invoke(this, new PivotFieldEventArgs(field));
        }

        internal void OnFocusedCellChanged()
        {
            Invalidate();
            FocusedCellChanged?.Invoke(this, EventArgs.Empty);
        }

        /// <summary>Raises EditValueChanged for an editor that holds a cell's new value (no in-place editor here).</summary>
        public void RaiseEditValueChanged(EditValueChangedEventArgs e)
        {
            EditValueChanged?.Invoke(this, e);
        }

        public PivotGridSummaryDataSource CreateSummaryDataSource() => new PivotGridSummaryDataSource(this);

        // ---- layout ----

        public void SaveLayoutToStream(Stream stream, OptionsLayoutBase options)
        {
            var xml = new XElement("PivotGridLayout",
                Fields.Cast<PivotGridField>().Select(f => new XElement("Field",
                    new XAttribute("FieldName", f.FieldName), new XAttribute("Area", f.Area), new XAttribute("AreaIndex", f.AreaIndex),
                    new XAttribute("Visible", f.Visible), new XAttribute("Width", f.Width), new XAttribute("SortOrder", f.SortOrder),
                    new XAttribute("FilterType", f.FilterValues.FilterType),
                    f.FilterValues.Values.Select(v => new XElement("Filter", Convert.ToString(v))))),
                RowExpanded.Select(p => new XElement("Row", new XAttribute("Key", p.Key), new XAttribute("Expanded", p.Value))));
            var bytes = Encoding.UTF8.GetBytes(xml.ToString());
            stream.Write(bytes, 0, bytes.Length);
        }

        public void RestoreLayoutFromStream(Stream stream, OptionsLayoutBase options)
        {
            var xml = XElement.Load(stream);
            BeginUpdate();
            foreach (var e in xml.Elements("Field"))
            {
                var f = Fields[(string)e.Attribute("FieldName")];
                if (f == null) continue;
                f.Area = (PivotArea)Enum.Parse(typeof(PivotArea), (string)e.Attribute("Area"));
                f.AreaIndex = (int)e.Attribute("AreaIndex");
                f.Visible = (bool)e.Attribute("Visible");
                f.Width = (int)e.Attribute("Width");
                f.SortOrder = (PivotSortOrder)Enum.Parse(typeof(PivotSortOrder), (string)e.Attribute("SortOrder"));
                var source = PivotData.SourceRows(DataSource).Select(r => PivotData.Value(r, f)).Distinct().ToList();
                var texts = e.Elements("Filter").Select(x => x.Value).ToList();
                f.FilterValues.SetValues(source.Where(v => texts.Contains(Convert.ToString(v))).ToArray(),
                    (PivotFilterType)Enum.Parse(typeof(PivotFilterType), (string)e.Attribute("FilterType")), true);
            }
            RowExpanded.Clear();
            foreach (var e in xml.Elements("Row")) RowExpanded[(string)e.Attribute("Key")] = (bool)e.Attribute("Expanded");
            EndUpdate();
        }

        // ---- export ----

        /// <summary>The table as shown: the header lines (the row fields' names on the last), then one line per row
        /// (its values, then its cells); headerLines and rowHeaders count the header lines and the row value columns.</summary>
        internal List<string[]> TableLines(out int headerLines, out int rowHeaders)
        {
            var data = Data;
            var lines = new List<string[]>();
            int levels = Math.Max(1, data.ColumnFields.Count) + (data.DataFields.Count > 1 ? 1 : 0);
            int heads = Math.Max(1, data.RowFields.Count);
            for (int l = 0; l < levels; l++)
                lines.Add(Enumerable.Range(0, heads).Select(i => l == levels - 1 && i < data.RowFields.Count ? data.RowFields[i].HeaderDisplayText : "")
                    .Concat(Enumerable.Range(0, data.ColumnItems.Count).Select(c => ColumnHeaderText(c, l))).ToArray());
            for (int r = 0; r < data.RowItems.Count; r++)
                lines.Add(Enumerable.Range(0, heads).Select(i => ValueDisplayText(PivotArea.RowArea, r, data.RowFields.Count == 0 ? -1 : i))
                    .Concat(Enumerable.Range(0, data.ColumnItems.Count).Select(c => CellDisplayText(c, r))).ToArray());
            headerLines = levels;
            rowHeaders = heads;
            return lines;
        }

        /// <summary>The table as HTML: header lines, row values and cells as they are shown.</summary>
        public string ToHtml()
        {
            var lines = TableLines(out int headerLines, out int rowHeaders);
            var html = new StringBuilder("<html><head><meta charset=\"utf-8\"></head><body><table border=\"1\">");
            for (int l = 0; l < lines.Count; l++)
            {
                html.Append("<tr>");
                for (int i = 0; i < lines[l].Length; i++)
                {
                    var tag = l < headerLines || i < rowHeaders ? "th" : "td";
                    html.Append('<').Append(tag).Append('>').Append(Encode(lines[l][i])).Append("</").Append(tag).Append('>');
                }
                html.Append("</tr>");
            }
            return html.Append("</table></body></html>").ToString();
        }

        private static string Encode(string text) => WebUtility.HtmlEncode(text ?? "");

        internal string ColumnHeaderText(int column, int level)
        {
            var data = Data;
            if (level < Math.Max(1, data.ColumnFields.Count)) return ValueDisplayText(PivotArea.ColumnArea, column, data.ColumnFields.Count == 0 ? -1 : level);
            return data.ColumnItems[column].DataField?.HeaderDisplayText ?? "";
        }

        public void ExportToHtml(string filePath) => File.WriteAllText(filePath, ToHtml(), Encoding.UTF8);

        /// <summary>An HTML table, which Excel opens as a sheet.</summary>
        public void ExportToXls(string filePath) => ExportToHtml(filePath);

        /// <summary>The table of ToHtml on PDF pages (as wide as the table needs), under the options' title.</summary>
        public void ExportToPdf(string filePath, DevExpress.XtraPrinting.PdfExportOptions options)
        {
            const double margin = 36, lineHeight = 16, pad = 3;
            var lines = TableLines(out int headerLines, out int rowHeaders);
            if (GlobalFontSettings.FontResolver == null) GlobalFontSettings.FontResolver = new O2S.Components.PDF4NET.SystemFontResolver();
            var font = new XFont("Arial", 9);
            var bold = new XFont("Arial", 9, XFontStyleEx.Bold);
            var info = options.DocumentOptions;
            var widths = new double[lines.Count == 0 ? 0 : lines[0].Length];
            using (var measure = XGraphics.CreateMeasureContext(new XSize(1, 1), XGraphicsUnit.Point, XPageDirection.Downwards))
                for (int l = 0; l < lines.Count; l++)
                    for (int i = 0; i < widths.Length; i++)
                        widths[i] = Math.Max(widths[i], measure.MeasureString(lines[l][i], l < headerLines || i < rowHeaders ? bold : font).Width + 2 * pad);
            using (var document = new PdfDocument())
            {
                document.Info.Title = info.Title;
                document.Info.Author = info.Author;
                document.Info.Subject = info.Subject;
                document.Info.Creator = info.Application;
                PdfPage page = null;
                XGraphics g = null;
                double y = 0;
                for (int l = 0; l < lines.Count; l++)
                {
                    if (page == null || y + lineHeight > page.Height.Point - margin)
                    {
                        g?.Dispose();
                        page = document.AddPage();
                        page.Width = XUnit.FromPoint(Math.Max(page.Width.Point, widths.Sum() + 2 * margin));
                        g = XGraphics.FromPdfPage(page);
                        y = margin;
                        if (document.PageCount == 1 && !string.IsNullOrEmpty(info.Title))
                        {
                            g.DrawString(info.Title, new XFont("Arial", 14, XFontStyleEx.Bold), XBrushes.Black, margin, y, XStringFormats.TopLeft);
                            y += 2 * lineHeight;
                        }
                    }
                    double x = margin;
                    for (int i = 0; i < widths.Length; i++)
                    {
                        g.DrawRectangle(XPens.Silver, x, y, widths[i], lineHeight);
                        g.DrawString(lines[l][i], l < headerLines || i < rowHeaders ? bold : font, XBrushes.Black, x + pad, y + pad, XStringFormats.TopLeft);
                        x += widths[i];
                    }
                    y += lineHeight;
                }
                g?.Dispose();
                if (document.PageCount == 0) document.AddPage();
                document.Save(filePath);
            }
        }

        // ---- hit test and view ----

        private int[] RowHeaderWidths() => Data.RowFields.Select(f => f.Width).DefaultIfEmpty(100).ToArray();

        private int HeaderLines => Math.Max(1, Data.ColumnFields.Count) + (Data.DataFields.Count > 1 ? 1 : 0) + 1;

        private int ColumnWidth(int column) => Data.ColumnItems[column].DataField?.Width ?? 100;

        public PivotGridHitInfo CalcHitInfo(Point point)
        {
            var data = Data;
            int rowHeaders = RowHeaderWidths().Sum();
            int line = point.Y / RowHeight;
            int row = -1, column = -1;
            if (line >= HeaderLines) row = _leftTop.Y + line - HeaderLines;
            int x = rowHeaders;
            for (int c = _leftTop.X; c < data.ColumnItems.Count; c++)
            {
                if (point.X >= x && point.X < x + ColumnWidth(c)) { column = c; break; }
                x += ColumnWidth(c);
            }
            if (row >= data.RowItems.Count) row = -1;
            if (line < 1) return new PivotGridHitInfo(PivotGridHitTest.HeadersArea, null, null);
            if (row >= 0 && column >= 0) return new PivotGridHitInfo(PivotGridHitTest.Cell, Cells.GetCellInfo(column, row), null);
            if (row >= 0 && point.X < rowHeaders)
            {
                var item = data.RowItems[row];
                return new PivotGridHitInfo(PivotGridHitTest.Value, null, new PivotFieldValueHitInfo(PivotArea.RowArea, row, item, data.RowFields));
            }
            if (column >= 0 && line < HeaderLines)
            {
                var item = data.ColumnItems[column];
                return new PivotGridHitInfo(PivotGridHitTest.Value, null, new PivotFieldValueHitInfo(PivotArea.ColumnArea, column, item, data.ColumnFields));
            }
            return new PivotGridHitInfo(PivotGridHitTest.None, null, null);
        }

        // ---- painting and mouse ----

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            var g = e.Graphics;
            var data = Data;
            var font = Font;
            var widths = RowHeaderWidths();
            int rowHeaders = widths.Sum();
            int lines = HeaderLines;
            var header = Appearance.FieldValue;
            using (var pen = new Pen(Color.Silver))
            {
                // Header area: the field headers of the row, column and data areas.
                var headerBounds = new Rectangle(0, 0, Width, RowHeight);
                var area = Appearance.HeaderArea.Clone();
                CustomDrawFieldHeaderArea?.Invoke(this, new PivotCustomDrawHeaderAreaEventArgs(PivotArea.ColumnArea, area, headerBounds));
                Fill(g, area, headerBounds, SystemColors.Control);
                int hx = 0;
                foreach (var f in GetFieldsByArea(PivotArea.RowArea).Concat(GetFieldsByArea(PivotArea.ColumnArea)).Concat(GetFieldsByArea(PivotArea.DataArea)))
                {
                    var bounds = new Rectangle(hx, 0, f.Width, RowHeight);
                    var appearance = Appearance.FieldHeader.Clone();
                    var he = new PivotCustomDrawFieldHeaderEventArgs(f, appearance, bounds);
                    CustomDrawFieldHeader?.Invoke(this, he);
                    if (!he.Handled) DrawText(g, appearance, bounds, f.HeaderDisplayText, font, SystemColors.Control, pen);
                    hx += f.Width;
                }
                // Column header lines.
                int x = rowHeaders;
                for (int c = _leftTop.X; c < data.ColumnItems.Count && x < Width; c++)
                {
                    for (int l = 0; l < lines - 1; l++)
                    {
                        var bounds = new Rectangle(x, RowHeight * (l + 1), ColumnWidth(c), RowHeight);
                        var item = data.ColumnItems[c];
                        var appearance = AppearanceOf(item.Type, true).Clone();
                        var text = ColumnHeaderText(c, l);
                        var ve = new PivotCustomDrawFieldValueEventArgs(l < data.ColumnFields.Count ? data.ColumnFields[l] : item.DataField, PivotArea.ColumnArea, l <= item.Level && l < item.Values.Length ? item.Values[l] : null, item.Type, c, text, appearance, bounds);
                        CustomDrawFieldValue?.Invoke(this, ve);
                        if (!ve.Handled) DrawText(g, appearance, bounds, text, font, SystemColors.Control, pen);
                    }
                    x += ColumnWidth(c);
                }
                // Rows: row values, then the cells.
                int y = RowHeight * lines;
                for (int r = _leftTop.Y; r < data.RowItems.Count && y < Height; r++)
                {
                    var item = data.RowItems[r];
                    int rx = 0;
                    for (int i = 0; i < widths.Length; i++)
                    {
                        var bounds = new Rectangle(rx, y, widths[i], RowHeight);
                        var appearance = AppearanceOf(item.Type, true).Clone();
                        var text = ValueDisplayText(PivotArea.RowArea, r, data.RowFields.Count == 0 ? -1 : i);
                        var ve = new PivotCustomDrawFieldValueEventArgs(i < data.RowFields.Count ? data.RowFields[i] : null, PivotArea.RowArea, i <= item.Level && i < item.Values.Length ? item.Values[i] : null, item.Type, r, text, appearance, bounds);
                        CustomDrawFieldValue?.Invoke(this, ve);
                        if (!ve.Handled) DrawText(g, appearance, bounds, text, font, SystemColors.Control, pen);
                        rx += widths[i];
                    }
                    x = rowHeaders;
                    for (int c = _leftTop.X; c < data.ColumnItems.Count && x < Width; c++)
                    {
                        var bounds = new Rectangle(x, y, ColumnWidth(c), RowHeight);
                        var column = data.ColumnItems[c];
                        var cellType = item.Type != PivotGridValueType.Value ? item.Type : column.Type;
                        var appearance = AppearanceOf(cellType, false).Clone();
                        if (Cells.Selection.Contains(c, r)) appearance = Appearance.SelectedCell.Clone();
                        if (OptionsSelection.EnableAppearanceFocusedCell && Cells.FocusedCell == new Point(c, r)) appearance = Appearance.FocusedCell.Clone();
                        var de = new PivotCustomDrawCellEventArgs(this, c, r, appearance, bounds, g);
                        CustomDrawCell?.Invoke(this, de);
                        if (!de.Handled) DrawText(g, appearance, bounds, CellDisplayText(c, r), font, Color.White, pen, HorzAlignment.Far);
                        x += ColumnWidth(c);
                    }
                    y += RowHeight;
                }
            }
        }

        private AppearanceObject AppearanceOf(PivotGridValueType type, bool value)
        {
            switch (type)
            {
                case PivotGridValueType.Total: return value ? Appearance.FieldValueTotal : Appearance.TotalCell;
                case PivotGridValueType.GrandTotal: return value ? Appearance.FieldValueGrandTotal : Appearance.GrandTotalCell;
                case PivotGridValueType.CustomTotal: return value ? Appearance.FieldValueTotal : Appearance.CustomTotalCell;
                default: return value ? Appearance.FieldValue : Appearance.Cell;
            }
        }

        private static void Fill(Graphics g, AppearanceObject appearance, Rectangle bounds, Color fallback)
        {
            using (var brush = new SolidBrush(appearance.BackColor.IsEmpty ? fallback : appearance.BackColor)) g.FillRectangle(brush, bounds);
        }

        private void DrawText(Graphics g, AppearanceObject appearance, Rectangle bounds, string text, Font font, Color back, Pen pen, HorzAlignment defaultAlign = HorzAlignment.Near)
        {
            Fill(g, appearance, bounds, back);
            g.DrawRectangle(appearance.BorderColor.IsEmpty ? pen : new Pen(appearance.BorderColor), bounds);
            var align = appearance.TextOptions.HAlignment == HorzAlignment.Default ? defaultAlign : appearance.TextOptions.HAlignment;
            var flags = TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis | TextFormatFlags.SingleLine |
                        (align == HorzAlignment.Far ? TextFormatFlags.Right : align == HorzAlignment.Center ? TextFormatFlags.HorizontalCenter : TextFormatFlags.Left);
            TextRenderer.DrawText(g, text ?? "", appearance.Font ?? font, Rectangle.Inflate(bounds, -2, 0), appearance.ForeColor.IsEmpty ? ForeColor : appearance.ForeColor, flags);
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            var hit = CalcHitInfo(e.Location);
            if (e.Button == MouseButtons.Right)
            {
                var type = hit.HitTest == PivotGridHitTest.HeadersArea ? PivotGridMenuType.HeaderArea : hit.HitTest == PivotGridHitTest.Value ? PivotGridMenuType.FieldValue : PivotGridMenuType.Cell;
                PopupMenuShowing?.Invoke(this, new PopupMenuShowingEventArgs(type, hit.ValueInfo?.Area ?? PivotArea.DataArea, hit.ValueInfo?.Field, e.Location));
                return;
            }
            if (hit.CellInfo != null)
            {
                Cells.FocusedCell = new Point(hit.CellInfo.ColumnIndex, hit.CellInfo.RowIndex);
                Cells.Selection = new Rectangle(hit.CellInfo.ColumnIndex, hit.CellInfo.RowIndex, 1, 1);
                if (e.Clicks > 1) CellDoubleClick?.Invoke(this, hit.CellInfo);
                else CellClick?.Invoke(this, hit.CellInfo);
            }
        }

        protected override void OnMouseWheel(MouseEventArgs e)
        {
            base.OnMouseWheel(e);
            LeftTopCoord = new Point(_leftTop.X, _leftTop.Y - Math.Sign(e.Delta) * 3);
        }
    }

    public class PivotFieldValueHitInfo
    {
        private readonly List<PivotGridField> _fields;
        private readonly PivotItem _item;

        internal PivotFieldValueHitInfo(PivotArea area, int index, PivotItem item, List<PivotGridField> fields)
        {
            Area = area;
            Index = index;
            _item = item;
            _fields = fields;
        }

        public PivotArea Area { get; }
        public int Index { get; }
        public int MinIndex => Index;
        public int MaxIndex => Index;
        public PivotGridValueType ValueType => _item.Type;
        public PivotGridField Field => _item.Level >= 0 && _item.Level < _fields.Count ? _fields[_item.Level] : null;
        public object Value => _item.Level >= 0 && _item.Level < _item.Values.Length ? _item.Values[_item.Level] : null;

        /// <summary>The index of the header line (as PivotFieldValueEventArgs.FieldIndex).</summary>
        public int FieldIndex => Index;
        public PivotGridValueHitTest ValueHitTest => PivotGridValueHitTest.Value;
        public bool IsColumn => Area == PivotArea.ColumnArea;

        /// <summary>The fields of the levels above the clicked one.</summary>
        public PivotGridField[] GetHigherLevelFields() => _fields.Take(Math.Max(0, _item.Level)).ToArray();
    }

    public class PivotGridHitInfo
    {
        internal PivotGridHitInfo(PivotGridHitTest hitTest, PivotCellEventArgs cell, PivotFieldValueHitInfo value)
        {
            HitTest = hitTest;
            CellInfo = cell;
            ValueInfo = value;
        }

        public PivotGridHitTest HitTest { get; }
        public PivotCellEventArgs CellInfo { get; }
        public PivotFieldValueHitInfo ValueInfo { get; }
        public PivotGridField HeaderField => ValueInfo?.Field;
    }
}

