/*
 * Writes array data as rows of a new spreadsheet file, streaming cells through an OpenXmlWriter.
 * Each public method creates the file, gets a workbook and writer from GenerateWorkbook, then
 * hands both to a generator that opens Worksheet and SheetData, writes one row per record starting
 * at sheet row 2, and closes the writer. Int32, Int16, Decimal and UInt16 values become numeric
 * cells; every other non-null value becomes an inline string. The writer is closed by the
 * generator, so each export needs its own fresh writer.
 */
using System;
using System.Data;
using System.Globalization;
using System.IO;

using DocumentFormat.OpenXml;
using DocumentFormat.OpenXml.Packaging;
using DocumentFormat.OpenXml.Spreadsheet;

namespace ZENVOLIN.SpreadSheet
{
    //Questa classe implementa uno dei tanti metodi per la creazione del file Excel
    public class ExportTest : Export
    {


        /// <summary>
        /// Expects a two-dimensional array indexed as [column, row]; FileMode.Create replaces any
        /// existing file at filePath.
        /// </summary>
        public void ExportFromRecordSet(string filePath, Array dati)
        {

            //------------------METODO DI SCRITTURA VELOCE--------------------
            Stream stream = File.Open(filePath, FileMode.Create);
            // Disposing the document at the end of the using block writes the package to the
            // stream, so the stream is closed only after it.
            using (SpreadsheetDocument spreadSheet = SpreadsheetDocument.Create(stream, SpreadsheetDocumentType.Workbook))
            {
                OpenXmlWriter writer;
                Workbook workbook = GenerateWorkbook(spreadSheet, out writer);
                GenerateWorksheetContentFromArrayArray(writer, workbook, dati);
            }

            stream.Close();
        }




        /// <summary>
        /// Expects a one-dimensional array whose elements are object[] rows, one per sheet row.
        /// </summary>
        public void ExportFromArrayObj(string filePath, Array dati)
        {

            //------------------METODO DI SCRITTURA VELOCE--------------------
            

            //esporta da array di oggetti
            Stream stream = File.Open(filePath, FileMode.Create);
            using (SpreadsheetDocument spreadSheet = SpreadsheetDocument.Create(stream, SpreadsheetDocumentType.Workbook))
            {
                OpenXmlWriter writer;
                Workbook workbook = GenerateWorkbook(spreadSheet, out writer);
                // esporta da array di oggetti
                GenerateWorksheetContentFromArrayObj(writer, workbook, dati);
            }
            stream.Close();
            stream.Dispose();
        }


        

        //questo metodo genera il contenuto del foglio dall array di array
        protected void GenerateWorksheetContentFromArrayArray(OpenXmlWriter writer, Workbook workbook, Array dati)
        {
            writer.WriteStartElement(new Worksheet());
            writer.WriteStartElement(new SheetData());

            // Dimension 1 holds rows and dimension 0 columns: an array created as [3,5] gives
            // colIndex 2 and rowIndex 4, so five rows of three cells.
            int rowIndex = dati.GetUpperBound(1);
            int colIndex = dati.GetUpperBound(0);

            // Data rows start at sheet row 2; this code writes nothing to row 1.
            uint rowStartIndex = 2;

            try
            {
                for (int i = 0; i <= rowIndex; i++)
                {
                    Row row = new Row { RowIndex = (UInt32Value)rowStartIndex };
                    writer.WriteStartElement(row);

                    int currentCellIndex = 1;

                    //Inseriamo le celle della riga nel writer
                    for (int j = 0; j <= colIndex; j++)
                    {
                        Object val = dati.GetValue(j, i);

                        // A null value writes no cell but still advances the column, so the later
                        // values in the row keep their places.
                        if (val != null)
                        {
                            CellValues cellValues;
                            Cell cell;
                            // Compared by full type name, so long, double, DateTime or bool values
                            // fall through to text written with ToString in the current culture.
                            String type = val.GetType().ToString();

                            if (type == "System.Int32" || type == "System.Int16" || type == "System.Decimal" || type == "System.UInt16")
                                cellValues = CellValues.Number;
                            else
                                cellValues = CellValues.InlineString;

                            cell = new Cell
                            {
                                CellReference = Common.GetExcelColumnName(currentCellIndex) + row.RowIndex,
                                DataType = cellValues
                            };

                            if (cellValues == CellValues.InlineString)
                            {
                                // Preserve keeps leading and trailing spaces of the text in the
                                // cell.
                                cell.InlineString = new InlineString(new Text(val.ToString()) { Space = SpaceProcessingModeValues.Preserve });
                            }
                            else
                            {
                                // Invariant culture keeps the decimal point as a dot, so 1.5m is
                                // stored as "1.5" whatever the machine's culture.
                                cell.CellValue = new CellValue(Convert.ToString(val, CultureInfo.InvariantCulture));
                            }

                            writer.WriteElement(cell);
                        }
                        currentCellIndex++;
                    }

                    writer.WriteEndElement();

                    // ogni 10.000 righe effettuo un salvataggio del workbook
                    if (rowStartIndex % 10000 == 0)
                    {
                        // The check uses the sheet row number, so the first save comes after the
                        // 9,999th data row, at sheet row 10000.
                        workbook.Save();
                    }

                    rowStartIndex++;
                }
            }
            finally
            {
                // Closes SheetData then Worksheet, reverse of their opening, and closes the writer
                // even when writing a row throws.
                writer.WriteEndElement();
                writer.WriteEndElement();
                writer.Close();
            }
        }



        //questo metodo genera il contenuto del foglio dall ARRAY DI OGGETTI
        protected void GenerateWorksheetContentFromArrayObj(OpenXmlWriter writer, Workbook workbook, Array dati)
        {
            writer.WriteStartElement(new Worksheet());
            writer.WriteStartElement(new SheetData());

            // An empty array gives rowIndex -1, so the loop writes no rows and only the empty
            // sheet elements are emitted.
            int rowIndex = dati.GetUpperBound(0);
            int colIndex = 0;

            if(rowIndex >= 0)
                colIndex = ((object[])dati.GetValue(0)).Length;

            uint rowStartIndex = 2;

            try
            {
                for (int i = 0; i <= rowIndex; i++)
                {

                    Row row = new Row { RowIndex = (UInt32Value)rowStartIndex };
                    writer.WriteStartElement(row);

                    int currentCellIndex = 1;

                    
                    // Each element must be an object[]; any other element type makes this cast
                    // throw.
                    object[] dati_riga = (object[])dati.GetValue(i);

                    //Inseriamo le celle della riga nel writer
                    for (int j = 0; j < colIndex; j++)
                    {
                        Object val = dati_riga[j];

                        // A null value writes no cell but still advances the column, so the later
                        // values in the row keep their places.
                        if (val != null)
                        {
                            CellValues cellValues;
                            Cell cell;
                            String type = val.GetType().ToString();

                            if (type == "System.Int32" || type == "System.Int16" || type == "System.Decimal" || type == "System.UInt16")
                                cellValues = CellValues.Number;
                            else
                                cellValues = CellValues.InlineString;

                            cell = new Cell
                            {
                                CellReference = Common.GetExcelColumnName(currentCellIndex) + row.RowIndex,
                                DataType = cellValues
                            };

                            if (cellValues == CellValues.InlineString)
                            {
                                cell.InlineString = new InlineString(new Text(val.ToString()) { Space = SpaceProcessingModeValues.Preserve });
                            }
                            else
                            {
                                cell.CellValue = new CellValue(Convert.ToString(val, CultureInfo.InvariantCulture));
                            }

                            writer.WriteElement(cell);
                        }
                        currentCellIndex++;
                    }

                    writer.WriteEndElement();

                    // ogni 10.000 righe effettuo un salvataggio del workbook
                    if (rowStartIndex % 10000 == 0)
                    {
                        workbook.Save();
                    }

                    rowStartIndex++;
                }
            }
            finally
            {
                writer.WriteEndElement();
                writer.WriteEndElement();
                writer.Close();
            }
        }


    }
}
