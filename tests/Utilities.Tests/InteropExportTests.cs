using System;
using System.IO;
using System.Linq;
using DocumentFormat.OpenXml.Packaging;
using DocumentFormat.OpenXml.Spreadsheet;
using Kernel.Tests;
using Microsoft.VisualBasic.CompilerServices;
using SolraDex.AlyCE.BuiltinStartUp;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Export;
using SolraDex.AlyCE.Export.Content;
using SolraDex.AlyCE.Interop;
using SolraDex.AlyCE.Interop.Configurations;
using Xunit;
using Word = DocumentFormat.OpenXml.Wordprocessing;

namespace Utilities.Tests
{
    /// <summary>
    /// 137 and 133: the COM session of the VB6 bridge (stubs/FWBO_COMWRAPPER) added to a framework
    /// session, a recordset (stubs/ADODB) created through it and turned into the export's rows,
    /// written to XLSX and DOCX.
    /// </summary>
    [Collection("Session")]
    public class InteropExportTests : SessionTestBase
    {
        private readonly string _dir = Path.Combine(Path.GetTempPath(), "k4exp_" + Guid.NewGuid().ToString("N"));

        public InteropExportTests()
        {
            Directory.CreateDirectory(_dir);
        }

        public override void Dispose()
        {
            base.Dispose();
            Directory.Delete(_dir, true);
        }

        private static IComWrapper OpenComSession(string applicationUser = "mario")
        {
            OpenSession();
            FakeDatabase.Answer("FW07_APPUSER", new object[] { "FW07_PWD", "FW07_USERNAME" }, new object[] { "apppwd", applicationUser });
            SessionUtils.AddComWrapper();
            var info = ((Session)ServerSession.Current).ApplicationConfiguration.GetConfiguration(ComWrapperAppConfigInfo.ConfigInfoIdKey);
            return ((IComWrapperProvider)info).Wrapper;
        }

        private static IRecordset ArticlesRecordset(IComWrapper wrapper)
        {
            var raw = wrapper.CreateComObject(ProgIdConstants.AdoDBRecordsetValue, "ARTICOLI");
            var fields = NewLateBinding.LateGet(raw, null, "Fields", new object[0], null, null, null);
            NewLateBinding.LateCall(fields, null, "Append", new object[] { "Codice", ADODB.DataTypeEnum.adVarChar }, null, null, null, true);
            NewLateBinding.LateCall(fields, null, "Append", new object[] { "Prezzo", ADODB.DataTypeEnum.adDecimal }, null, null, null, true);
            var rows = new[] { new object[] { "A01", 12.5m }, new object[] { "B02", 3m }, new object[] { "C03", null } };
            foreach (var row in rows)
            {
                NewLateBinding.LateCall(raw, null, "AddNew", new object[0], null, null, null, true);
                for (var i = 0; i < row.Length; i++)
                {
                    if (row[i] == null) continue;
                    var field = NewLateBinding.LateIndexGet(fields, new object[] { i }, null);
                    NewLateBinding.LateSet(field, null, "Value", new[] { row[i] }, null, null);
                }
                NewLateBinding.LateCall(raw, null, "Update", new object[0], null, null, null, true);
            }
            NewLateBinding.LateCall(raw, null, "MoveFirst", new object[0], null, null, null, true);
            return COMWrapper.Wrap<IRecordset>(raw);
        }

        [Fact]
        public void ComSession_RecordsetBecomesRows_ExportedToXlsxAndDocx()
        {
            var wrapper = OpenComSession();
            var recordset = ArticlesRecordset(wrapper);
            var content = new RecordSetStatic(recordset);

            var rows = content.Data.ToList();
            Assert.Equal(3, rows.Count);
            Assert.Equal("B02", rows[1].GetPropertyValue("0"));
            Assert.Equal(new[] { "Codice", "Prezzo" }, content.Fields.Select(f => f.Title));
            Assert.Equal(new[] { SpreadSheet.SpreadCellType.String, SpreadSheet.SpreadCellType.Number }, content.Fields.Select(f => f.Type).ToArray());

            var xlsx = Path.Combine(_dir, "articoli.xlsx");
            var export = new SpreadSheet();
            export.Export(xlsx, content);
            Assert.True(export.IsValid(xlsx));
            using (var document = SpreadsheetDocument.Open(xlsx, false))
            {
                var sheetRows = document.WorkbookPart.WorksheetParts.Single().Worksheet.Descendants<Row>().ToList();
                Assert.Equal(4, sheetRows.Count);
                Assert.Equal(new[] { "Codice", "Prezzo" }, sheetRows[0].Elements<Cell>().Select(c => c.CellValue.Text));
                Assert.Equal(new[] { "A01", "12.5" }, sheetRows[1].Elements<Cell>().Select(c => c.CellValue.Text));
                Assert.Equal(CellValues.Number, sheetRows[1].Elements<Cell>().Last().DataType.Value);
                Assert.Equal(new[] { "C03" }, sheetRows[3].Elements<Cell>().Select(c => c.CellValue.Text));
            }

            var docx = Path.Combine(_dir, "articoli.docx");
            var word = new WordDocument();
            word.Export(docx, new RecordSetStatic(ArticlesRecordset(wrapper)));
            Assert.True(word.IsValid(docx));
            using (var document = WordprocessingDocument.Open(docx, false))
            {
                var tableRows = document.MainDocumentPart.Document.Body.Descendants<Word.TableRow>()
                    .Select(r => r.Elements<Word.TableCell>().Select(c => c.InnerText).ToArray()).ToList();
                Assert.Equal(new[] { "Codice", "Prezzo" }, tableRows[0]);
                Assert.Equal(new[] { "B02", "3" }, tableRows[2]);
            }
        }

        [Fact]
        public void MemoAndDateColumns_AreExportedWithTheirValues()
        {
            var wrapper = OpenComSession();
            var raw = wrapper.CreateComObject(ProgIdConstants.AdoDBRecordsetValue, "NOTE");
            var fields = NewLateBinding.LateGet(raw, null, "Fields", new object[0], null, null, null);
            // adLongVarWChar (203), a memo column.
            NewLateBinding.LateCall(fields, null, "Append", new object[] { "Note", (ADODB.DataTypeEnum)203 }, null, null, null, true);
            NewLateBinding.LateCall(fields, null, "Append", new object[] { "Consegna", ADODB.DataTypeEnum.adDate }, null, null, null, true);
            NewLateBinding.LateCall(raw, null, "AddNew", new object[0], null, null, null, true);
            NewLateBinding.LateSet(NewLateBinding.LateIndexGet(fields, new object[] { 0 }, null), null, "Value", new object[] { "consegna al mattino" }, null, null);
            NewLateBinding.LateSet(NewLateBinding.LateIndexGet(fields, new object[] { 1 }, null), null, "Value", new object[] { new DateTime(2026, 3, 1) }, null, null);
            NewLateBinding.LateCall(raw, null, "Update", new object[0], null, null, null, true);
            NewLateBinding.LateCall(raw, null, "MoveFirst", new object[0], null, null, null, true);
            var content = new RecordSetStatic(COMWrapper.Wrap<IRecordset>(raw));

            var xlsx = Path.Combine(_dir, "note.xlsx");
            new SpreadSheet().Export(xlsx, content);
            using (var document = SpreadsheetDocument.Open(xlsx, false))
            {
                var cells = document.WorkbookPart.WorksheetParts.Single().Worksheet.Descendants<Row>().ElementAt(1).Elements<Cell>().ToList();
                Assert.Equal(CellValues.String, cells[0].DataType.Value);
                Assert.Equal(new[] { "consegna al mattino", new DateTime(2026, 3, 1).ToString() }, cells.Select(c => c.CellValue?.Text));
            }
        }

        [Fact]
        public void DynamicRecordset_RowsKeepTheirRecordAfterTheCursorMoves()
        {
            var recordset = ArticlesRecordset(OpenComSession());
            var content = new RecordSetDynamic(recordset);

            var rows = content.Data.ToList();

            Assert.Equal(3, rows.Count);
            Assert.Equal("A01", rows[0].GetPropertyValue("Codice"));
            Assert.Equal(12.5m, ((SolraDex.AlyCE.Export.Rows.RowRecordSetDynamic)rows[0]).GetFieldValueByIndex(1));
            Assert.Equal(DBNull.Value, rows[2].GetPropertyValue("Prezzo"));
            // The caller's recordset keeps its own cursor.
            Assert.Equal(0, recordset.Bookmark);
        }

        [Fact]
        public void ComWrapper_ResultCodesAndArguments_AreChecked()
        {
            var wrapper = OpenComSession();
            wrapper.CreateComObject(ProgIdConstants.AdoDBConnectionValue, "CONN");

            wrapper.AssignSessionProperty("CONN", SessionPropertyNames.ConnectionString, "ConnectionString");
            var connection = (IConnection)COMWrapper.Wrap<IConnection>(wrapper.GetComObject("CONN"));
            Assert.Contains("Initial Catalog=ALYANTE", connection.ConnectionString);
            Assert.Contains("Password=alypwd", connection.ConnectionString);

            var failed = Assert.Throws<InvalidOperationException>(() => wrapper.ReleaseComObject("MISSING"));
            Assert.Equal("Operation failed: ErrorCode='3'", failed.Message);
            Assert.Throws<InvalidOperationException>(() => wrapper.SetObjectInCOMObject("CONN", "ConnectionString", null));
            Assert.Throws<ArgumentNullException>(() => wrapper.CreateComObject("", "X"));

            var action = wrapper.ExecuteSBUSAction(7, "{}");
            Assert.True(action.IsError);
            Assert.Contains("SBUS action 7", action.Message);
        }

        [Fact]
        public void ComSession_ApplicationUserOfAnotherCase_IsRefused()
        {
            var error = Assert.Throws<ApplicationException>(() => OpenComSession("MARIO"));
            Assert.Equal("Authentication failed: expected user 'mario' not valid", error.Message);
        }
    }
}
