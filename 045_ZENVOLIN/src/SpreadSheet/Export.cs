/*
 * Writes arrays of records into a one-sheet .xlsx file with the Open XML SDK. Each public export
 * method creates the file and calls GenerateWorkbook. That builds the workbook part, the single
 * sheet entry, a streaming OpenXmlWriter on the worksheet part and the Style object. The writer
 * then goes to one of three layouts: a table under a header row, two-column title/value cards per
 * record, or master cards followed by a detail table. All layouts turn value strings into typed
 * cells through SetCellValue and SetCellNumber, which read _style, so GenerateWorkbook must run
 * before any cell is written. The export methods signal failure by returning false.
 */
using System;
using System.Linq;
using DocumentFormat.OpenXml;
using DocumentFormat.OpenXml.Packaging;
using A = DocumentFormat.OpenXml.Drawing;
using DocumentFormat.OpenXml.Spreadsheet;
using DrawingsOne = DocumentFormat.OpenXml.Drawing.Spreadsheet;
using System.IO;
using System.Globalization;
using DocumentFormat.OpenXml.Validation;

namespace ZENVOLIN.SpreadSheet
{
  public class Export: MarshalByRefObject, IDisposable
  {
    /// <summary>
    /// Created anew by each GenerateWorkbook call and cleared by Dispose; InserisciTestata,
    /// SetCellValue and SetCellNumber dereference it, so cells can only be written after a workbook
    /// has been generated.
    /// </summary>
    private Style _style;
    /// <summary>
    /// Captured at construction and used to parse incoming number and date strings; values written
    /// into cells are always formatted with the invariant culture instead.
    /// </summary>
    private CultureInfo _cultureInfo;

    public Export()
    {
      _cultureInfo = CultureInfo.CurrentCulture;
    }

    /// <summary>
    /// FileMode.Create overwrites any existing file, and an error opening it returns false before
    /// anything is written; the master cards and the detail table go onto the same sheet.
    /// </summary>
    public bool ExportFromArrayMasterDetail(string filePath, Array datiArrayMaster, IFields fieldsMaster, Array datiArrayDetail, IFields fieldsDetail)
    {
      Stream stream;
      try
      {
        stream = File.Open(filePath, FileMode.Create);
      }catch (Exception ex)
      {
        return false;
      }

      bool result;
      try
      {
        // Create a SpreadsheetDocument based on the stream
        using (SpreadsheetDocument package = SpreadsheetDocument.Create(stream, SpreadsheetDocumentType.Workbook))
        {
          OpenXmlWriter writer;
          // Must precede content generation: it supplies the writer and sets _style for this
          // workbook.
          var wbp = GenerateWorkbook(package, out writer);
          result = GenerateWorksheetContentFromArrayObj_MasterDetail(writer, wbp, datiArrayMaster, fieldsMaster, datiArrayDetail, fieldsDetail);
        }
      }
      catch (Exception ex)
      {
        result = false;
      }
      finally
      {

        // Runs after the package has been disposed, so the file stream is released whether
        // generation succeeded, returned false or threw.
        stream.Flush();
        stream.Close();
        stream.Dispose();
      }
      return result;
    }

    /// <summary>
    /// Same open/generate/close sequence as the master-detail export, but writes every record as a
    /// title/value card.
    /// </summary>
    public bool ExportFromArrayScheda(string filePath, Array datiArray, IFields fields)
    {
      Stream stream;
      try
      {
        stream = File.Open(filePath, FileMode.Create);
      }catch(Exception ex){
        return false;
      }

      bool result;
      try
      {
        // Create a SpreadsheetDocument based on the stream
        using (SpreadsheetDocument package = SpreadsheetDocument.Create(stream, SpreadsheetDocumentType.Workbook))
        {
          OpenXmlWriter writer;
          var wbp = GenerateWorkbook(package, out writer);
          result = GenerateWorksheetContentFromArrayObj_Scheda(writer, wbp, datiArray, fields);
        }
      }
      catch (Exception ex)
      {
        result = false;
      }
      finally
      {

        stream.Flush();
        stream.Close();
        stream.Dispose();
      }
      return result;
    }

    /// <summary>
    /// Same sequence again, writing a plain table with one header row and one row per record.
    /// </summary>
    public bool ExportFromArrayObjWithFields(string filePath,Array datiArray,IFields fields)
    {
      Stream stream;
      try
      {
        stream = File.Open(filePath, FileMode.Create);
      }catch(Exception ex){
        return false;
      }


      bool result;
      try
      {
        // Create a SpreadsheetDocument based on the stream
        using (SpreadsheetDocument package = SpreadsheetDocument.Create(stream, SpreadsheetDocumentType.Workbook))
        {
          OpenXmlWriter writer;
          var wbp = GenerateWorkbook(package, out writer);
          result = GenerateWorksheetContentFromArrayObj(writer, wbp, datiArray, fields);
        }
      }
      catch (Exception ex)
      {
        result = false;
      }
      finally
      {

        stream.Flush();
        stream.Close();
        stream.Dispose();
      }
      return result;
    }

    /// <summary>
    /// Builds the workbook skeleton with exactly one sheet, then opens a writer on its worksheet
    /// part so rows are streamed out rather than held in memory; the workbook XML is saved here
    /// before any row exists.
    /// </summary>
    protected Workbook GenerateWorkbook(SpreadsheetDocument package, out OpenXmlWriter writer)
    {
      WorkbookPart part = package.AddWorkbookPart();
      Workbook wb = new Workbook();
      wb.AddNamespaceDeclaration("r", "http://schemas.openxmlformats.org/officeDocument/2006/relationships");
      part.Workbook = wb;
      Sheets sheets = new Sheets();
      wb.AppendChild(sheets);
      // The relationship id "rId1" must match the id given to AddNewPart below, otherwise the
      // sheet entry points at no worksheet part.
      Sheet sheet = new Sheet() { Name = "Sheet1", SheetId = 1, Id = "rId1" };
      sheets.AppendChild(sheet);
      WorksheetPart wsp = part.AddNewPart<WorksheetPart>("rId1");
      writer = OpenXmlWriter.Create(wsp);
      _style = new Style(part, _cultureInfo);
      wb.Save();
      return wb;
    }

    /// <summary>
    /// Converts each field's Width into a column width, one column per field starting at column 1.
    /// Example: Width 100 gives (100 - 12 + 5) / 7 + 1 = 14.29, plus 10 = 24.29, rounded to 24;
    /// Width 0 gives 0 + 10 = 10. Results above 255 are clamped to 255.
    /// </summary>
    private void SetColumns(OpenXmlWriter writer, IFields fields)
    {
      writer.WriteStartElement(new Columns());
      for (uint i = 0; i < fields.Count(); i++)
      {
        double fieldWidth = (((double)fields.GetFieldByPosition((int)i).Width - 12 + 5) / 7) + 1;
        fieldWidth += 10;
        fieldWidth = (fieldWidth > 255) ? 255 : Math.Round(fieldWidth, 0);
        Column col = new Column() { Width = fieldWidth, Min = i + 1, Max = i + 1 };
        writer.WriteElement(col);
      }
      writer.WriteEndElement();
    }

    /// <summary>
    /// Writes one header row at rIndex (row 1 by default), with each field's Title as a string cell
    /// in columns A, B, C… and a header style chosen per field.
    /// </summary>
    private void InserisciTestata(OpenXmlWriter writer, IFields fields, uint rIndex = 1)
    {
      Row row = new Row() { RowIndex = rIndex };
      writer.WriteStartElement(row);
      int colIndex = 1;
      for (int i = 0; i < fields.Count(); i++)
      {
        IField f = fields.GetFieldByPosition(i);
        Cell cell = new Cell()
          {
            CellReference = (Common.GetExcelColumnName(colIndex) + row.RowIndex), DataType = CellValues.String,
            CellValue = new CellValue(f.Title), StyleIndex = _style.GetHeaderStyleIndex(f)
          };
        writer.WriteElement(cell);
        colIndex++;
      }
      writer.WriteEndElement();
    }

    /// <summary>
    /// The card layouts always use exactly two columns of width 40: titles in column A, values in
    /// column B.
    /// </summary>
    private void SetColumnsScheda(OpenXmlWriter writer)
    {
      writer.WriteStartElement(new Columns());
      for (uint i = 0; i < 2; i++)
      {
        Column col = new Column() { Width = 40, Min = i + 1, Max = i + 1 };
        writer.WriteElement(col);
      }
      writer.WriteEndElement();
    }

    /// <summary>
    /// Column widths follow the detail fields when there are any, otherwise the master fields. Rows
    /// are laid out as follows: master cards from row 3, then a header and the detail rows. With
    /// one master record of 2 fields, the title/value rows are 3 and 4, rows 5 and 6 stay empty,
    /// the detail header is on row 7 and details begin on row 9.
    /// </summary>
    protected bool GenerateWorksheetContentFromArrayObj_MasterDetail(OpenXmlWriter writer, Workbook workbook,
  Array datiMaster, IFields fieldsMaster, Array datiDetail, IFields fieldsDetail)
    {
      bool result = true;
      writer.WriteStartElement(new Worksheet());

      // Columns must be written before SheetData in the worksheet, which is why this call comes
      // before SheetData is started.
      if (fieldsDetail.Count() > 0) SetColumns(writer, fieldsDetail);
      else SetColumns(writer, fieldsMaster);

      writer.WriteStartElement(new SheetData());
      int masterNumFields = fieldsMaster.Count();
      // An empty array gives -1 here, so no card is written.
      int masterMaxRow = datiMaster.GetUpperBound(0);
      // GetUpperBound returns the last index, so the loop below is inclusive.

      uint rIndex = 3;

      for (int r = 0; r <= masterMaxRow; r++)
      {
        for (int f = 0; f < masterNumFields; f++)
        {
          Row row = new Row() { RowIndex = rIndex };
          writer.WriteStartElement(row);
          // Each master element must be an object[] with at least one entry per master field; a
          // null or shorter element throws, and ExportFromArrayMasterDetail turns that into false.
          object[] objs = (object[])datiMaster.GetValue(r);
          // CELLA TITOLO CAMPO
          Cell cell = new Cell()
            {
              CellReference = (Common.GetExcelColumnName(1) + row.RowIndex), 
              DataType = CellValues.String,
              CellValue = new CellValue(fieldsMaster.GetFieldByPosition(f).Title),
              StyleIndex = 5 // grigio
            };
          writer.WriteElement(cell);
          // CELLA CAMPO
          cell = new Cell
            {
              CellReference = (Common.GetExcelColumnName(2) + row.RowIndex), CellValue = 
              new CellValue(String.Empty),StyleIndex = 1 // testo ! 
            };
          var val = objs[f];
          if (val != null)
          {
            string valueString = (objs[f]).ToString();
            if (!string.IsNullOrEmpty(valueString))
            {
              var field = fieldsMaster.GetFieldByPosition(f);
              cell.CellValue = new CellValue(valueString);
              SetCellValue(field, cell, valueString);
            }
          }
          writer.WriteElement(cell);
          rIndex++;
          writer.WriteEndElement();
        }
        // Checked once per card, so Save runs only when rIndex is exactly a multiple of 10000 at
        // this point.
        if ((rIndex % 10000) == 0) workbook.Save();
        // This extra step leaves one empty row between consecutive cards.
        rIndex++;
      }

      // RigaVuota
      int detailNumFields = fieldsDetail.Count();
      int detailMaxRow = datiDetail.GetUpperBound(0);
      // The header goes one row below the row rIndex points at, and the detail rows start two rows
      // below the header.
      InserisciTestata(writer, fieldsDetail, rIndex + 1);
      rIndex += 3;

      // Only the detail rows are inside this try; the finally closes SheetData and Worksheet
      // whether they finish or fail.
      try
      {
        // Like the master loop, the detail loop is inclusive, so every element up to the upper
        // bound is written.
        for (int r = 0; r <= detailMaxRow; r++)
        {
          Row row = new Row() { RowIndex = rIndex };
          writer.WriteStartElement(row);
          int c = 1;
          Object[] objs = (Object[])datiDetail.GetValue(r);
          // A null detail element still writes an empty row element and advances rIndex, so the
          // next record gets its own row index.
          if (objs == null)
          {
            writer.WriteEndElement();
            rIndex++;
            continue;
          }
          for (int f = 0; f < detailNumFields; f++)
          {
            Cell cell = new Cell()
              {CellReference = (Common.GetExcelColumnName(c) + row.RowIndex), CellValue = new CellValue(String.Empty),StyleIndex = 1};
            var val = objs[f];
            if (val != null)
            {
              string valueString = objs[f].ToString();
              if (!string.IsNullOrEmpty(valueString))
              {
                var field = fieldsDetail.GetFieldByPosition(f);
                cell.CellValue = new CellValue(valueString);
                // With Footer set, the last detail record is the footer row. Its values skip
                // SetCellValue and are parsed only as numbers, using FooterFormat or, if that is
                // empty, Format; non-numeric text stays a string.
                if (fieldsDetail.Footer == true && r == detailMaxRow)
                {
                  string format = String.IsNullOrEmpty(field.FooterFormat) ? field.Format : field.FooterFormat;
                  cell.DataType = SetCellNumber(cell, valueString, format);
                }
                else
                {
                  SetCellValue(field, cell, valueString);
                }
              }
            }
            writer.WriteElement(cell);
            c++;
          }
          writer.WriteEndElement();
          if ((rIndex % 10000) == 0) workbook.Save();
          rIndex++;
        }
      }
      catch (Exception ex)
      {
        result = false;
      }
      finally
      {
        // Closes SheetData, then Worksheet, matching the two start elements, before the writer
        // finishes the part.
        writer.WriteEndElement();
        writer.WriteEndElement();
        writer.Close();
      }

      if (!result) return false;

      return result;
    }

    /// <summary>
    /// Writes each record as a block of title/value rows, starting at row 3. With 3 fields, record
    /// 0 fills rows 3–5, rows 6–8 stay empty and record 1 begins at row 9. Unlike the master-detail
    /// export, the whole loop sits inside the try.
    /// </summary>
    protected bool GenerateWorksheetContentFromArrayObj_Scheda(OpenXmlWriter writer, Workbook workbook,
      Array dati, IFields fields)
    {
      bool result = true;
      writer.WriteStartElement(new Worksheet());

      SetColumnsScheda(writer);
      

      writer.WriteStartElement(new SheetData());
      int numFields = fields.Count();
      int maxRow = dati.GetUpperBound(0);
      // Same bound handling as the master cards: the loop below is inclusive.

      uint rIndex = 3;
      try
      {
        for (int r = 0; r <= maxRow; r++)
        {
          for (int f = 0; f < numFields; f++)
          {
            Row row = new Row() { RowIndex = rIndex };
            writer.WriteStartElement(row);
            // A null or too-short record throws here and is caught below, making the result false
            // while the writer is still closed.
            object[] objs = (object[])dati.GetValue(r);
            // CELLA TITOLO CAMPO
            Cell cell = new Cell()
              {CellReference = (Common.GetExcelColumnName(1) + row.RowIndex), DataType = CellValues.String, CellValue = new CellValue(fields.GetFieldByPosition(f).Title),StyleIndex = 5};
            writer.WriteElement(cell);
            // CELLA CAMPO
            cell = new Cell() {CellReference = (Common.GetExcelColumnName(2) + row.RowIndex),CellValue = new CellValue(String.Empty),StyleIndex = 1};
            var val = objs[f];
            if (val != null)
            {
              string valueString = (objs[f]).ToString();
              if (!string.IsNullOrEmpty(valueString))
              {
                var field = fields.GetFieldByPosition(f);
                cell.CellValue = new CellValue(valueString);
                SetCellValue(field, cell, valueString);
              }
            }
            writer.WriteElement(cell);
            rIndex++;
            writer.WriteEndElement();
          }
          // As with master cards, Save only runs if rIndex hits a multiple of 10000 right after a
          // card.
          if ((rIndex % 10000) == 0) workbook.Save();
          rIndex++;
          rIndex++;
          rIndex++;
        }
      }
      catch (Exception)
      {
        result = false;
      }
      finally
      {
        writer.WriteEndElement();
        writer.WriteEndElement();
        writer.Close();
      }

    return result;

    }

    /// <summary>
    /// Writes the header on row 1 and record r on row r + 2, one column per field.
    /// </summary>
    protected bool GenerateWorksheetContentFromArrayObj(OpenXmlWriter writer, Workbook workbook,
      Array dati, IFields fields)
    {
      bool result = true;
      writer.WriteStartElement(new Worksheet());
      SetColumns(writer, fields);
      writer.WriteStartElement(new SheetData());
      int numFields = fields.Count();
      int maxRow = dati.GetUpperBound(0);
      InserisciTestata(writer, fields);
      // Starts at 2 because InserisciTestata used row 1.
      uint rCount = 2;
      try
      {
        for (int r = 0; r <= maxRow; r++)
        {
          Row row = new Row() { RowIndex = rCount };
          writer.WriteStartElement(row);
          int c = 1;
          Object[] objs = (Object[])dati.GetValue(r);
          // A null record leaves an empty row and the next record moves to the following row index.
          if (objs == null)
          {
            writer.WriteEndElement();
            rCount++;
            continue;
          }
          for (int f = 0; f < numFields; f++)
          {
            Cell cell = new Cell()
              {CellReference = (Common.GetExcelColumnName(c) + row.RowIndex), CellValue = new CellValue(String.Empty),StyleIndex = 1};
            var val = objs[f];
            if (val != null)
            {
              string valueString = objs[f].ToString();
              if (!string.IsNullOrEmpty(valueString))
              {
                var field = fields.GetFieldByPosition(f);
                cell.CellValue = new CellValue(valueString);
                // With Footer set, the last record is treated as a footer: its values are parsed
                // only as numbers, with FooterFormat preferred over Format.
                if (fields.Footer == true && r == maxRow)
                {
                  string format = String.IsNullOrEmpty(field.FooterFormat) ? field.Format : field.FooterFormat;
                  cell.DataType = SetCellNumber(cell, valueString, format);
                }
                else
                {
                  SetCellValue(field, cell, valueString);
                }
              }
            }
            writer.WriteElement(cell);
            c++;
          }
          writer.WriteEndElement();
          // Save runs when the current row index is a multiple of 10000.
          if ((rCount % 10000) == 0) workbook.Save();
          rCount++;
        }
      }
      catch (Exception ex)
      {
        result = false;
      }
      finally
      {
        writer.WriteEndElement();
        writer.WriteEndElement();
        writer.Close();
      }
      return result;
    }

    /// <summary>
    /// Picks the cell's data type from the field's CellType, defaulting to String. A Boolean is
    /// marked as such only for a single-digit string such as "0" or "1", so "true" stays text.
    /// </summary>
    private void SetCellValue(IField f,Cell cell, string valueString)
    {
      var val = CellValues.String;
      switch (f.Type)
      {
        case CellType.String:
          // Keeps leading and trailing spaces of text values.
          cell.CellValue.Space = SpaceProcessingModeValues.Preserve;
          break;
        case CellType.Boolean:
          int boolValue;
          if (valueString.Length == 1 && int.TryParse(valueString, out boolValue))
          {
            val = CellValues.Boolean;
          }
          break;
        case CellType.Number:
          val = SetCellNumber(cell, valueString, f.Format);
          break;
        case CellType.Date:
          DateTime date;
          // Parsed with _cultureInfo; text that does not parse leaves the cell as a string with
          // style 1.
          if (DateTime.TryParse(valueString, _cultureInfo, DateTimeStyles.NoCurrentDateDefault, out date))
          {
            // OLE Automation dates count days from 30 Dec 1899, so 1 Jan 2000 becomes 36526;
            // earlier dates go negative and stay as text.
            double xdate = date.ToOADate();
            if (xdate >= 0)
            {
              val = CellValues.Number;
              string valueNumber = xdate.ToString(CultureInfo.InvariantCulture);
              cell.CellValue = new CellValue(valueNumber);
              cell.StyleIndex = _style.GetDateStyleIndex(f);
            }
          }
          break;
        case CellType.Time:
          DateTime time;
          // NoCurrentDateDefault places a time-only string such as "12:00" on day one, for which
          // ToOADate returns just the fraction of the day, 0.5.
          if (DateTime.TryParse(valueString, _cultureInfo, DateTimeStyles.NoCurrentDateDefault, out time))
          {
            double xdate = time.ToOADate();
            if (xdate >= 0)
            {
              val = CellValues.Number;
              string valueNumber = xdate.ToString(CultureInfo.InvariantCulture);
              cell.CellValue = new CellValue(valueNumber);
              cell.StyleIndex = _style.GetTimeStyleIndex(f);
            }
          }
          break;
        case CellType.SharedString:
          val = CellValues.SharedString;
          break;
      }
      // Set last, so a failed Date, Time or Number parse still leaves a String cell.
      cell.DataType = val;
    }


    /// <summary>
    /// Parses with NumberStyles.Any in the export culture and rewrites the value in invariant form.
    /// For example, under Italian settings "1.234,5" becomes "1234.5" with the style for format.
    /// When parsing fails, the cell is untouched and String is returned; callers assign the result
    /// to DataType.
    /// </summary>
    private CellValues SetCellNumber(Cell cell, string valueString, string format)
    {
      double number;
      if (double.TryParse(valueString, NumberStyles.Any, _cultureInfo, out number))
      {
        valueString = number.ToString(CultureInfo.InvariantCulture);
        cell.CellValue = new CellValue(valueString);
        cell.StyleIndex = _style.GetNumberStyleIndex(format);
        return CellValues.Number;
      }
      return CellValues.String;
    }
   
    /// <summary>
    /// Throws ArgumentException when the file does not exist. Otherwise it returns true only if the
    /// Open XML validator reports no errors, and false when opening or validating fails.
    /// </summary>
    public static Boolean IsValid(String filePath)
    {
      if (!File.Exists(filePath))
      {
        throw new ArgumentException(String.Format("File inesistente:{0}", filePath));
      }

      try
      {
        using (var file = SpreadsheetDocument.Open(filePath, false))
        {
          try
          {
            return !new OpenXmlValidator().Validate(file).Any();
          }
          catch (Exception)
          {
            return false;
          }
        }
      }
      catch (OpenXmlPackageException)
      {
        return false;
      }
      catch (Exception)
      {
        return false;
      }
    }

    /// <summary>
    /// Only clears the two references; no stream or writer outlives a call, because each export
    /// closes its own.
    /// </summary>
    public void Dispose()
    {
      _cultureInfo = null;
      _style = null;
    }
  }
}
