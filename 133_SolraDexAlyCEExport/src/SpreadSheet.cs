/*
 * Writes the fields and rows of an IContent to a single-sheet .xlsx workbook and can check an
 * existing file against the Open XML schema. Export streams the worksheet through an OpenXmlWriter
 * and styles every cell, while ExportOld builds the whole worksheet as an in-memory element tree.
 * Both store the data in Content for the length of the call, and the column, header and row
 * helpers read it from there, so they only work while an export has Content set. Column
 * definitions are written first, then header row 1 from the field titles, then one row per data
 * item from row 2.
 */
using System;
using System.Globalization;
using System.IO;
using System.Linq;
using SolraDex.AlyCE.Export.Interface;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.Shared.Diagnostics;
using DocumentFormat.OpenXml.Packaging;
using DocumentFormat.OpenXml.Spreadsheet;
using DocumentFormat.OpenXml;
using DocumentFormat.OpenXml.Validation;

namespace SolraDex.AlyCE.Export
{
    /// <summary>
    /// Espone la riepilogo delle anagrafiche/tabelle.
    /// </summary>
    public class SpreadSheet : IExport
    {        /// <summary>
        /// Dati da esporatre.
        /// </summary>
        private IContent Content { get; set; }
        /// <summary>
        /// Used only by IsValid to log exceptions raised while opening or validating a file.
        /// </summary>
        static readonly ILogManager Logger = FrameworkServices.FwLogger;
        /// <summary>
        /// Index into the CellFormats built by GenerateStyleSheet; format 1 uses font 0, no fill
        /// and the thin border on all four sides.
        /// </summary>
        private const int StyleIndexDefault = 1;
        /// <summary>
        /// Format 2 in GenerateStyleSheet: bold font 1, solid fill 2, thin border and centred text.
        /// </summary>
        private const int StyleIndexHeader = 2;
        /// <summary>
        /// Crea la spreadsheet.
        /// </summary>
        /// <param name="filepath">file path del nuovo file.</param>
        /// <param name="dati">Dati da esportare.</param>
        public void ExportOld(string filePath, IContent dati)
        {
            // An empty path also raises ArgumentNullException, not only a null one.
            if (string.IsNullOrEmpty(filePath))
            {
                throw new ArgumentNullException("filePath");
            }
            if (dati == null)
            {
                throw new ArgumentNullException("dati");
            }
            Content = dati;
            // The file is written when the document is disposed at the end of the using block.
            using (SpreadsheetDocument spreadsheetDocument = SpreadsheetDocument.Create(
                filePath, SpreadsheetDocumentType.Workbook))
            {
                // The returned part is registered under "rId1", the same id the sheet entry points
                // to, so the sheet resolves to this worksheet.
                WorksheetPart worksheetPart = CreatePartsWithDomain(spreadsheetDocument);                
                GenerateWorksheetPart1Content(worksheetPart);
            }
            Content = null;
        }

        public void Export(string filePath, IContent dati)
        {
            if (string.IsNullOrEmpty(filePath))
            {
                throw new ArgumentNullException("filePath");
            }
            if (dati == null)
            {
                throw new ArgumentNullException("dati");
            }
            Content = dati;
            // FileMode.Create overwrites any existing file at the path.
            using (Stream stream = File.Open(filePath, FileMode.Create))
            using (SpreadsheetDocument spreadsheetDocument = SpreadsheetDocument.Create(
                stream, SpreadsheetDocumentType.Workbook))
            {
                WorkbookPart workbookpart = spreadsheetDocument.AddWorkbookPart();
                Workbook workbook = new Workbook();
                // Declares the "r" prefix so the sheet's relationship id attribute is written with
                // that namespace prefix.
                workbook.AddNamespaceDeclaration("r", "http://schemas.openxmlformats.org/officeDocument/2006/relationships");
                workbookpart.Workbook = workbook;
                var styleFoglioPart = workbookpart.AddNewPart<WorkbookStylesPart>();
                styleFoglioPart.Stylesheet = GenerateStyleSheet();
                styleFoglioPart.Stylesheet.Save();
                var sheets = new Sheets();
                workbook.AppendChild(sheets);
                // Id must equal the relationship id passed to AddNewPart below, or the sheet would
                // not find its worksheet.
                var sheet = new Sheet
                {
                    Name = "Sheet1",
                    SheetId = 1,
                    Id = "rId1"
                };
                sheets.AppendChild(sheet);
                // The writer emits XML straight into the part's stream instead of building a
                // Worksheet tree in memory; GenerateWorksheetContentLarge closes it.
                var worksheetWriter =
                    DocumentFormat.OpenXml.OpenXmlWriter.Create(workbookpart.AddNewPart<WorksheetPart>("rId1"));
                GenerateWorksheetContentLarge(worksheetWriter, workbook);
            }
            Content = null;
        }
        // Creates a WorksheetPart and a WorkbookPart containing a Worksheet and Workbook instance, and adds the parts to a 
        // Spreadsheet Document.
        private WorksheetPart CreatePartsWithDomain(SpreadsheetDocument document)
        {
            WorkbookPart workbookpart1 = document.AddWorkbookPart();
            GenerateWorkbookPart1Content(workbookpart1);
            // The relationship id "rId1" matches the Sheet created in
            // GenerateWorkbookPart1Content.
            return workbookpart1.AddNewPart<WorksheetPart>("rId1"); 
        }

        // Generates content of workbookPart1.
        protected void GenerateWorkbookPart1Content(WorkbookPart workbookPart1)
        {
            Workbook workbook1 = new Workbook();
            workbook1.AddNamespaceDeclaration("r", "http://schemas.openxmlformats.org/officeDocument/2006/relationships");
            Sheets sheets1 = new Sheets();
            Sheet sheet1 = new Sheet(){ Name = "Sheet1", SheetId = (UInt32Value)1U, Id = "rId1" };
            sheets1.AppendChild(sheet1);
            workbook1.AppendChild(sheets1);

            WorkbookStylesPart foglioStilePart = workbookPart1.AddNewPart<WorkbookStylesPart>();
            foglioStilePart.Stylesheet =  this.GenerateStyleSheet();
            foglioStilePart.Stylesheet.Save();
            workbookPart1.Workbook = workbook1;
        }

        // Generates content of worksheetPart1.
        protected void GenerateWorksheetContentLarge(OpenXmlWriter writer, Workbook workbook)
        {            
            // Columns are written before SheetData because the worksheet schema requires that
            // order.
            writer.WriteStartElement(new Worksheet());
            this.SetColumns(writer);
            writer.WriteStartElement(new SheetData());

            this.SetHeaders(writer);

            // Data starts at row 2 since SetHeaders has already written row 1.
            UInt32 riga = 2;
            foreach (IGetPropertyValue rows in this.Content.Data)
            {
                int colonna = 1;
                Row row = new Row { RowIndex = riga };
                writer.WriteStartElement(row);

                foreach (IField field in this.Content.Fields)
                {
                    var value = field.GetValueString(rows);
                    // Null or empty values produce no cell, but colonna still advances, so later
                    // fields keep their columns: with fields A, B, C and B empty, only A2 and C2
                    // are written.
                    if (!String.IsNullOrEmpty(value))
                    {
                        Cell cell = new Cell
                        {
                            CellReference = GetExcelColumnName(colonna) + row.RowIndex,
                            DataType = GetCellType(field.Type),
                            StyleIndex = StyleIndexDefault
                        };
                        // Number cells are parsed in the current culture and rewritten with a dot
                        // separator; with an Italian culture "1.234,5" parses to 1234.5, ToString
                        // gives "1234,5", stored as "1234.5". If parsing fails, the cell is
                        // written with reference, type and style but no value.
                        if (cell.DataType == CellValues.Number)
                        {
                            decimal result;
                            if (decimal.TryParse(value, System.Globalization.NumberStyles.Any, CultureInfo.CurrentCulture, out result))
                            {
                                value = result.ToString().Replace(",", ".");
                                cell.CellValue = new CellValue(value);
                            }
                        }
                        else
                        {
                            cell.CellValue = new CellValue(value);
                        }
                        writer.WriteElement(cell);
                    }
                    colonna++;
                }
                // chiude  la riga 
                writer.WriteEndElement();
                riga++;
                // riga has already been incremented, so Save runs after row 39999 and then after
                // every further 40000 rows.
                if (riga % 40000 == 0)
                {
                    workbook.Save();
                }
            }
            // chiude il sheetData
            writer.WriteEndElement();
            // chiude il worksheet
            writer.WriteEndElement();
            // Closing must follow the two end elements so the sheetData and worksheet elements are
            // finished in the part.
            writer.Close();
        }






        /// <summary>
        /// Turns a 1-based column number into letters in bijective base 26: 28 gives modulo 1 ('B')
        /// and dividend 1, then modulo 0 ('A'), giving "AB"; 26 gives "Z". Zero or negative input
        /// returns an empty string.
        /// </summary>
        private String GetExcelColumnName(int columnNumber)
        {
            int dividend = columnNumber;
            string columnName = String.Empty;
            int modulo;

            while (dividend > 0)
            {
                modulo = (dividend - 1) % 26;
                columnName = Convert.ToChar(65 + modulo).ToString() + columnName;
                dividend = (dividend - modulo) / 26;
            }

            return columnName;
        }

        protected void GenerateWorksheetPart1Content(WorksheetPart worksheetPart1)
        {
            Worksheet worksheet = new Worksheet();           
            SheetData sheetData = new SheetData();

            // The worksheet is attached to the part first because SetColumns appends to
            // worksheetPart1.Worksheet.
            worksheetPart1.Worksheet = worksheet;

            this.SetColumns(worksheetPart1);
            // Header cells get the header style, while data cells in this path get no StyleIndex.
            this.SetHeaders(sheetData);

            UInt32 riga = 2;

            foreach (
                IGetPropertyValue rows in this.Content.Data)
            {
                int colonna = 1;
                Row row = new Row { RowIndex = riga };
                sheetData.AppendChild(row);

                foreach (IField field in this.Content.Fields)
                {
                    var value = field.GetValueString(rows);
                    if (!String.IsNullOrEmpty(value))
                    {
                        Cell cell = new Cell
                            {
                                CellReference =
                                    GetExcelColumnName(colonna) +
                                    row.RowIndex,
                            };
                        cell.DataType = GetCellType(field.Type);
                        // The value is stored as given, with no number conversion as in the
                        // streaming path.
                        cell.CellValue = new CellValue(value);
                        if (cell.DataType == CellValues.String)
                        {
                            // Preserve keeps leading and trailing spaces of text values in the
                            // saved XML.
                            cell.CellValue.Space = SpaceProcessingModeValues.Preserve;
                        }
                        row.AppendChild(cell);
                    }
                    colonna++;
                }
                riga++;
            }
            // SheetData is appended after Columns, keeping the order the schema requires.
            worksheet.AppendChild(sheetData);
        }

        /// <summary>
        /// Maps by member name, not numeric value, so SpreadCellType.String (4) becomes
        /// CellValues.String; a failed parse leaves cellValue at its default.
        /// </summary>
        private static CellValues GetCellType(SpreadCellType field)
        {
            CellValues cellValue;
            Enum.TryParse(field.ToString(),out cellValue);

           
            return cellValue;
        }
      

        /// <summary>
        /// One Column element per field, each covering exactly one column (Min equals Max), styled
        /// with the default cell format.
        /// </summary>
        protected void SetColumns(OpenXmlWriter writer)
        {
            writer.WriteStartElement(new Columns());
            UInt16 index = 1;
            foreach (SolraDex.AlyCE.Export.Interface.IField field in this.Content.Fields)
            {
                Column col = new Column
                {
                    Width = (((field.Width > 255) ? 255 : field.Width)),
                    Min = index,
                    Max = index,
                    Style = StyleIndexDefault

                };
                index++;
                writer.WriteElement(col);
            }
            writer.WriteEndElement();
        }

        /// <summary>
        /// Same column layout as the writer overload but built as elements and with no column
        /// style.
        /// </summary>
        protected void SetColumns(WorksheetPart worksheetPart1)
        {
            Columns columns = new Columns();
            UInt16 index = 1;
            foreach (SolraDex.AlyCE.Export.Interface.IField field in this.Content.Fields)
            {
                Column col = new Column
                                 {
                                    Width = (((field.Width > 255) ? 255 : field.Width)),
                                     Min = index,
                                     Max = index,
                                 };
                index ++;
                columns.AppendChild(col);
            }
            worksheetPart1.Worksheet.AppendChild(columns);
        }

        /// <summary>
        /// Writes row 1 with one string cell per field title, using the header cell format.
        /// </summary>
        protected void SetHeaders(OpenXmlWriter writer)
        {
            int index = 1;
            Row row = new Row { RowIndex = 1 };
            writer.WriteStartElement(row);
            foreach (IField field in this.Content.Fields)
            {
                Cell cell = new Cell 
                {
                    CellReference = GetExcelColumnName(index) + row.RowIndex,
                    DataType = CellValues.String,
                    CellValue = new CellValue(field.Title),
                    StyleIndex = StyleIndexHeader
                }; 
                writer.WriteElement(cell);
                index++;
            }
            writer.WriteEndElement();
        }

        /// <summary>
        /// Builds the same header row as the writer overload and appends it to the given SheetData.
        /// </summary>
        protected void SetHeaders(SheetData sdata)
        {
            int index = 1;
            Row row = new Row { RowIndex = 1 };
            foreach (IField field in this.Content.Fields)
            {
                Cell cell = new Cell
                                {
                                    CellReference = GetExcelColumnName(index) + row.RowIndex,
                                    DataType = CellValues.String,
                                    CellValue = new CellValue(field.Title),
                                    StyleIndex = StyleIndexHeader
                                };
                row.AppendChild(cell);

                index++;
            }
            sdata.AppendChild(row);
        }

        private Stylesheet GenerateStyleSheet()
        {
            // The position of each font, fill, border and cell format is its index;
            // StyleIndexDefault and StyleIndexHeader point at the second and third CellFormat, so
            // reordering them changes both.
            Stylesheet stylesheet = new Stylesheet(
                new Fonts(
                    new Font(//indice 0
                        new FontSize() { Val = 9 }, 
                        new Color() { Rgb = new HexBinaryValue() { Value = "00000000" } }, 
                        new FontName() { Val = "Calibri" }),
                    new Font(//indice 1 header
                        new Bold() , 
                        new FontSize() { Val = 9 },
                        new Color() { Rgb = new HexBinaryValue() { Value = "FFFFFFFF" } }, 
                        new FontName() { Val = "Calibri" })
                    ),
            new Fills(
                // Index 0 - The default fill.
                new Fill(new PatternFill { PatternType = PatternValues.None }),

                // Index 1 - The default fill of gray 125 (required)
                new Fill(new PatternFill { PatternType = PatternValues.Gray125 }),
                
            new Fill(
                new PatternFill(
                    new ForegroundColor {Rgb = new HexBinaryValue() {Value = "005F735F"}})//la cella avrà background Verde
                    { PatternType = PatternValues.Solid })
                    ),
            new Borders(
                new Border(                             // indice 0
                    new LeftBorder(),
                    new RightBorder(),
                    new TopBorder(),
                    new BottomBorder(),
                    new DiagonalBorder()),
                new Border(                             // indice 1, bordo per tutta la tabella
                    new LeftBorder(
                        new Color() {Auto = true}
                        ) {Style = BorderStyleValues.Thin},
                    new RightBorder(
                        new Color() {Auto = true}
                        ) {Style = BorderStyleValues.Thin},
                    new TopBorder(
                        new Color() {Auto = true}
                        ) {Style = BorderStyleValues.Thin},
                    new BottomBorder(
                        new Color() {Auto = true}
                        ) {Style = BorderStyleValues.Thin},
                    new DiagonalBorder())),
            new CellFormats(
                // indice 0 di default
                new CellFormat { FontId = 0, FillId = 0, BorderId = 0 }, // default
                new CellFormat { FontId = 0, FillId = 0, BorderId = 1 }, 
                new CellFormat(
                    new Alignment { Horizontal = HorizontalAlignmentValues.Center, Vertical = VerticalAlignmentValues.Center })
                    {FontId = 1, FillId = 2, BorderId = 1, ApplyFill = true, ApplyBorder = true}
                    // header
                )//fine
); 
            return stylesheet;
        }

        /// <summary>
        /// Returns true only when the validator reports no errors at all; a missing file throws
        /// rather than returning false.
        /// </summary>
        public bool IsValid(string filePath)
        {
            if (!File.Exists(filePath))
            {
                throw new ArgumentException(string.Format("File inesistente:{0}", filePath));
            }
            try
            {
                // Opened read-only, so validation never changes the file.
                using (SpreadsheetDocument Dom = SpreadsheetDocument.Open(filePath, false))
                {
                    try
                    {
                        return !(new OpenXmlValidator().Validate(Dom).Any());
                    }
                    catch (Exception ex)
                    {
                        if (Logger.IsErrorEnabled())
                        {
                            Logger.Error(ex);
                        }
                        // Any exception thrown during validation is logged and treated as an
                        // invalid file.
                        return false;
                    }
                }
            }
            catch (OpenXmlPackageException ex)
            {
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error(ex);
                }
                return false;
            }

        }

        /// <summary>
        /// Only the member names matter for GetCellType, which matches them against CellValues by
        /// name.
        /// </summary>
        public enum SpreadCellType
        {
            Boolean = 0,
            Number = 1,
            String = 4,
            DateTime = 5
        }
    }
}
