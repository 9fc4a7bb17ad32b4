/*
 * Writes the rows of an IContent into a new Word file as a single table, and can check a saved
 * file against the Open XML SDK validator. Export keeps the content in a property, creates the
 * package and streams Document and Body with an OpenXmlWriter. CreateTable and its helpers read
 * that property to write the table properties, the grid, a header row and one row per data item.
 * Then SetPageSize adds landscape section properties. IsValid works separately, by reopening a
 * file given by path.
 */
using DocumentFormat.OpenXml;
using DocumentFormat.OpenXml.Packaging;
using DocumentFormat.OpenXml.Validation;
using DocumentFormat.OpenXml.Wordprocessing;
using System;
using System.IO;
using System.Linq.Expressions;
using SolraDex.AlyCE.Export.Interface;
using SolraDex.AlyCE.Shared;

namespace SolraDex.AlyCE.Export
{
    /// <summary>
    /// Esporta su documento Word
    /// </summary>
    public class WordDocument : IExport
    {
        /// <summary>
        /// Contenuto da esportare
        /// </summary>
        private IContent Content { get; set; }

        /// <summary>
        /// Esporta su file Word.
        /// </summary>
        /// <param name="filePath">File da esportare</param>
        /// <param name="dati">Dati da esportare</param>
        public void Export(string filePath, IContent dati)
        {
            // A null path and an empty path both throw ArgumentNullException.
            if (string.IsNullOrEmpty(filePath))
            {
                throw new ArgumentNullException("filePath");
            }
            if (dati == null)
            {
                throw new ArgumentNullException("dati");
            }

            // The helpers read the content from this property instead of a parameter. It is
            // cleared at the end only if no exception is thrown first.
            this.Content = dati;
            using (WordprocessingDocument wordDoc = WordprocessingDocument.Create(
                filePath, WordprocessingDocumentType.Document))
            {
                wordDoc.AddMainDocumentPart();

                // Stream memoria del file.
                System.IO.Stream streamDoc = wordDoc.MainDocumentPart.GetStream(FileMode.Create, FileAccess.ReadWrite);

                // Elements are streamed rather than built as a whole DOM, so each
                // WriteStartElement needs a matching WriteEndElement, in reverse order.
                using (OpenXmlWriter writer = OpenXmlWriter.Create(streamDoc))
                {
                    writer.WriteStartElement(new Document());
                    writer.WriteStartElement(new Body());

                    // CreateTable receives a stream of the main part, which it flushes every 5000
                    // data rows.
                    CreateTable(writer, wordDoc.MainDocumentPart.GetStream());

                    // The section properties are written after the table, so they become the last
                    // child of Body, where WordprocessingML expects the body's own section
                    // properties.
                    SetPageSize(writer);

                    // The first call closes Body and the second closes Document.
                    writer.WriteEndElement();
                    writer.WriteEndElement();
                    writer.Close();
                }
            }
            this.Content = null;
        }

        /// <summary>
        /// Imposta il "Page Size" orizzontale.
        /// </summary>
        /// <param name="writer">Writer.</param>
        private static void SetPageSize(OpenXmlWriter writer)
        {
            // Page sizes are in twentieths of a point, so 15840 × 12240 is 11 × 8.5 inches, with
            // the long side as width for landscape.
            PageSize pageSize1 = new PageSize() { Orient = PageOrientationValues.Landscape, Width = (UInt32Value)15840U, Height = (UInt32Value)12240U };

            SectionProperties sectionProperties1 = new SectionProperties();
            sectionProperties1.AppendChild<PageSize>(pageSize1);
            writer.WriteElement(sectionProperties1);
        }

        /// <summary>
        /// Imposta la tabella.
        /// </summary>
        /// <param name="writer">Writer.</param>
        /// <param name="streamDoc">Stream file.</param>
        private void CreateTable(OpenXmlWriter writer, Stream streamDoc)
        {
            // Tabella.
            writer.WriteStartElement(new Table());

            // Imposta i bordi
            SetTableBorders(writer);

            // Imposta header colonne.
            SetTableColumns(writer);
            SetTableHeaders(writer);


            // Counts data rows only; the header row is not included.
            int i = 0;

            // Inserisce i dati nella tabella.
            foreach (IGetPropertyValue rigaDati in this.Content.Data)
            {
                i++;

                // riga per ogni dato
                writer.WriteStartElement(new TableRow());

                // Inserisce i campi
                foreach (IField campo in this.Content.Fields)
                {
                    // Each field turns the current data item into the display text for its cell.
                    string valore = campo.GetValueString(rigaDati);

                    TableCell cell = new TableCell();
                    cell.AppendChild<Paragraph>(new Paragraph(new Run(new Text(valore))));

                    writer.WriteElement(cell);
                }

                writer.WriteEndElement();

                // Flush.
                if (i % 5000 == 0)
                {
                    streamDoc.Flush();
                }
            }

            // chiusura table
            writer.WriteEndElement();
        }

        /// <summary>
        /// Imposta i borderi della tabella.
        /// </summary>
        /// <param name="writer">Writer file.</param>
        private static void SetTableBorders(OpenXmlWriter writer)
        {
            // Border size is in eighths of a point, so 6 gives a 0.75 pt line.
            uint ptSize = 6;
            BorderValues border = BorderValues.Single;
            UInt32Value borderSpace = 0U;
            const string borderColor = "auto";

            // The same single line is applied to the four outer edges and to the inside horizontal
            // and vertical lines, so every cell is ruled.
            TableProperties tableProp1 = new TableProperties(
                new TableBorders(
                    new TopBorder() { Val = border, Size = ptSize, Space = borderSpace, Color = borderColor },
                    new LeftBorder() { Val = border, Size = ptSize, Space = borderSpace, Color = borderColor },
                    new BottomBorder() { Val = border, Size = ptSize, Space = borderSpace, Color = borderColor },
                    new RightBorder() { Val = border, Size = ptSize, Space = borderSpace, Color = borderColor },
                    new InsideHorizontalBorder() { Val = border, Size = ptSize, Space = borderSpace, Color = borderColor },
                    new InsideVerticalBorder() { Val = border, Size = ptSize, Space = borderSpace, Color = borderColor }
                ));

            TableWidth tableWidth1 = new TableWidth() { Width = "100", Type = TableWidthUnitValues.Pct };

            writer.WriteElement(tableProp1);
        }

        /// <summary>
        /// Colonne della tabella.
        /// </summary>
        /// <param name="writer">Writer file.</param>
        private void SetTableColumns(OpenXmlWriter writer)
        {
            TableGrid table = new TableGrid();

            foreach (IField campo in this.Content.Fields)
            {
                // Grid widths are in twentieths of a point. For example, a field width of 150
                // gives "1500", which is about 1.04 inches.
                GridColumn gridColumn = new GridColumn() { Width = (campo.Width * 10).ToString() };
                table.AppendChild<GridColumn>(gridColumn);
            }

            writer.WriteElement(table);
        }

        /// <summary>
        /// Imposta headers della tabella.
        /// </summary>
        /// <param name="writer">Writer file.</param>
        private void SetTableHeaders(OpenXmlWriter writer)
        {
            // The header row holds one cell per field with the field's Title, written right after
            // the grid and before any data row.
            writer.WriteStartElement(new TableRow());

            // Imposta le intestazioni di colonna.
            foreach (IField campo in this.Content.Fields)
            {
                TableCell cell = new TableCell();
                cell.AppendChild<Paragraph>(new Paragraph(new Run(new Text(campo.Title))));

                writer.WriteElement(cell);
            }

            writer.WriteEndElement();
        }

        public bool IsValid(string filepath)
        {
            // The file is opened outside the try block, so a missing or unreadable file throws
            // instead of returning false.
            using (WordprocessingDocument doc = WordprocessingDocument.Open(filepath, isEditable: true))
            {
                try
                {
                    OpenXmlValidator validator = new OpenXmlValidator();
                    // Returns on the first validation error without enumerating the rest. A
                    // document with no errors falls through to true.
                    foreach (var item in validator.Validate(doc))
                    {
                        return false;
                    }

                    return true;
                }
                catch (Exception)
                {
                    // Any exception raised during validation is reported as an invalid document.
                    return false;
                }
            }
        }
    }
}
