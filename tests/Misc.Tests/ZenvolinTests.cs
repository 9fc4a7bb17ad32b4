using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using DocumentFormat.OpenXml.Packaging;
using DocumentFormat.OpenXml.Spreadsheet;
using Xunit;
using ZENVOLIN;
using ZENVOLIN.SpreadSheet;
using Field = ZENVOLIN.Field;
using Fields = ZENVOLIN.Fields;
using CellType = ZENVOLIN.CellType;

namespace Misc.Tests
{
    /// <summary>
    /// 045_ZENVOLIN: grid exports to .xlsx, read back with the Open XML SDK.
    /// </summary>
    public class ZenvolinTests : IDisposable
    {
        private readonly string _dir = FtpServers.NewLocalDirectory();

        public void Dispose() => Directory.Delete(_dir, true);

        private string NewFile() => Path.Combine(_dir, Guid.NewGuid().ToString("N") + ".xlsx");

        private static Fields NewFields(params Field[] fields)
        {
            var list = new Fields();
            foreach (var f in fields) list.Add(f);
            return list;
        }

        /// <summary>The cells of the first sheet by reference, e.g. "B2" -> (type, text, style).</summary>
        private static Dictionary<string, Cell> ReadCells(string path)
        {
            using (var doc = SpreadsheetDocument.Open(path, false))
            {
                var part = doc.WorkbookPart.WorksheetParts.Single();
                return part.Worksheet.Descendants<Cell>().ToDictionary(c => c.CellReference.Value, c => (Cell)c.CloneNode(true));
            }
        }

        private static string NumberFormatOf(string path, Cell cell)
        {
            using (var doc = SpreadsheetDocument.Open(path, false))
            {
                var sheet = doc.WorkbookPart.WorkbookStylesPart.Stylesheet;
                var format = (CellFormat)sheet.CellFormats.ElementAt((int)cell.StyleIndex.Value);
                return sheet.NumberingFormats.Elements<NumberingFormat>().Single(n => n.NumberFormatId.Value == format.NumberFormatId.Value).FormatCode;
            }
        }

        [Fact]
        public void ExportGridWithFields_writes_header_typed_rows_and_a_footer()
        {
            var file = NewFile();
            var fields = NewFields(
                new Field { Title = "Name", Type = CellType.String, Width = 70 },
                new Field { Title = "Amount", Type = CellType.Number, Format = "0.00", FooterFormat = "#,##0.00" },
                new Field { Title = "Day", Type = CellType.Date, Format = "dd/mm/yyyy" },
                new Field { Title = "Ok", Type = CellType.Boolean });
            fields.Footer = true;
            var data = new object[]
            {
                new object[] { "  Rossi ", 12.5, "2021-05-06", "1" },
                null,
                new object[] { "Bianchi", "n/a", "not a date", "yes" },
                new object[] { null, 1012.5, null, null },
            };

            Assert.True(new GridExport().ExportGridWithFields(file, data, fields));

            Assert.True(Export.IsValid(file));
            var cells = ReadCells(file);
            Assert.Equal(new[] { "Name", "Amount", "Day", "Ok" }, new[] { "A1", "B1", "C1", "D1" }.Select(r => cells[r].CellValue.Text));
            Assert.Equal("  Rossi ", cells["A2"].CellValue.Text);
            Assert.Equal(CellValues.Number, cells["B2"].DataType.Value);
            Assert.Equal("12.5", cells["B2"].CellValue.Text);
            Assert.Equal("0.00", NumberFormatOf(file, cells["B2"]));
            Assert.Equal(new DateTime(2021, 5, 6).ToOADate().ToString(System.Globalization.CultureInfo.InvariantCulture), cells["C2"].CellValue.Text);
            Assert.Equal("dd/mm/yyyy", NumberFormatOf(file, cells["C2"]));
            Assert.Equal(CellValues.Boolean, cells["D2"].DataType.Value);
            // The null record keeps its own empty row; the next one moves down.
            Assert.False(cells.ContainsKey("A3"));
            Assert.Equal("Bianchi", cells["A4"].CellValue.Text);
            Assert.Equal(CellValues.String, cells["B4"].DataType.Value);
            Assert.Equal(CellValues.String, cells["C4"].DataType.Value);
            Assert.Equal(CellValues.String, cells["D4"].DataType.Value);
            Assert.Equal("1012.5", cells["B5"].CellValue.Text);
            Assert.Equal("#,##0.00", NumberFormatOf(file, cells["B5"]));
        }

        [Fact]
        public void ExportToOfficeScheda_writes_one_card_of_title_and_value_rows()
        {
            var file = NewFile();
            var fields = NewFields(new Field { Title = "Code", Type = CellType.String }, new Field { Title = "Qty", Type = CellType.Number });

            Assert.True(new GridExport().ExportToOfficeScheda(file, new object[] { new object[] { "A-1", "3" } }, fields));

            var cells = ReadCells(file);
            Assert.Equal("Code", cells["A3"].CellValue.Text);
            Assert.Equal("A-1", cells["B3"].CellValue.Text);
            Assert.Equal("Qty", cells["A4"].CellValue.Text);
            Assert.Equal(CellValues.Number, cells["B4"].DataType.Value);
            Assert.True(Export.IsValid(file));
        }

        [Fact]
        public void ExportToOfficeScheda_and_MasterDetail_write_the_last_of_several_records()
        {
            var fields = NewFields(new Field { Title = "Code", Type = CellType.String });
            var records = new object[] { new object[] { "A-1" }, new object[] { "A-2" } };
            var scheda = NewFile();
            var master = NewFile();

            Assert.True(new GridExport().ExportToOfficeScheda(scheda, records, fields));
            Assert.True(new GridExport().ExportToOfficeMasterDetail(master, records, fields, new object[0], NewFields()));

            Assert.Equal("A-2", ReadCells(scheda)["B7"].CellValue.Text);
            Assert.Equal("A-2", ReadCells(master)["B5"].CellValue.Text);
        }

        [Fact]
        public void ExportToOfficeMasterDetail_writes_the_card_then_the_detail_grid()
        {
            var file = NewFile();
            var master = NewFields(new Field { Title = "Order", Type = CellType.String });
            var detail = NewFields(new Field { Title = "Item", Type = CellType.String }, new Field { Title = "Price", Type = CellType.Number, Format = "0.0" });
            var details = new object[] { new object[] { "screw", "0.5" }, new object[] { "nut", "0.25" } };

            Assert.True(new GridExport().ExportToOfficeMasterDetail(file, new object[] { new object[] { "ORD-9" } }, master, details, detail));

            var cells = ReadCells(file);
            Assert.Equal("Order", cells["A3"].CellValue.Text);
            Assert.Equal("ORD-9", cells["B3"].CellValue.Text);
            Assert.Equal("Item", cells["A6"].CellValue.Text);
            Assert.Equal("screw", cells["A8"].CellValue.Text);
            Assert.Equal("0.25", cells["B9"].CellValue.Text);
            Assert.True(Export.IsValid(file));
        }

        [Fact]
        public void ExportTest_writes_record_sets_and_object_arrays_with_numeric_types_only_for_small_integers()
        {
            var recordSet = new object[2, 2];
            recordSet[0, 0] = 5; recordSet[1, 0] = "a";
            recordSet[0, 1] = 7L; recordSet[1, 1] = null;
            var fileA = NewFile();
            var fileB = NewFile();

            using (var export = new ExportTest())
            {
                export.ExportFromRecordSet(fileA, recordSet);
                export.ExportFromArrayObj(fileB, new object[] { new object[] { null, 2m, "x" } });
            }

            var a = ReadCells(fileA);
            Assert.Equal(CellValues.Number, a["A2"].DataType.Value);
            Assert.Equal("a", a["B2"].InlineString.Text.Text);
            Assert.Equal(CellValues.InlineString, a["A3"].DataType.Value);
            Assert.False(a.ContainsKey("B3"));
            var b = ReadCells(fileB);
            Assert.False(b.ContainsKey("A2"));
            Assert.Equal("2", b["B2"].CellValue.Text);
            Assert.Equal("x", b["C2"].InlineString.Text.Text);
        }

        [Fact]
        public void Failures_give_false_and_IsValid_rejects_other_files()
        {
            var fields = NewFields(new Field { Title = "A", Type = CellType.String });
            Assert.False(new GridExport().ExportGridWithFields(Path.Combine(_dir, "no-such-dir", "x.xlsx"), new object[0], fields));
            Assert.False(new GridExport().ExportToOfficeScheda(NewFile(), new object[] { new object[0] }, fields));

            var text = Path.Combine(_dir, "plain.xlsx");
            File.WriteAllText(text, "not a workbook");
            Assert.False(Export.IsValid(text));
            Assert.Throws<ArgumentException>(() => Export.IsValid(Path.Combine(_dir, "missing.xlsx")));
        }
    }
}
