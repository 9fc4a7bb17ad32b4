/*
 * Builds the stylesheet of an OpenXML workbook and hands out cell-format indexes for header,
 * number, date and time cells. The constructor adds a new styles part with fixed fonts, fills,
 * borders and six cell formats at indexes 0 to 5, so it must run before any index is requested.
 * Header indexes come straight from those fixed formats. Number, date and time lookups each keep
 * their own cache; on the first use of a format code, GenerateStyle appends a numbering format and
 * a matching cell format and saves the workbook, and later requests return the cached index.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using DocumentFormat.OpenXml;
using DocumentFormat.OpenXml.Packaging;
using DocumentFormat.OpenXml.Spreadsheet;

namespace ZENVOLIN.SpreadSheet
{
    public class Style
    {
        /// <summary>
        /// These map a format code to a cell-format index, one map per value kind. A code used for
        /// both dates and times therefore gets two separate cell formats.
        /// </summary>
        private readonly Dictionary<string, UInt32Value> _numericStyle = new Dictionary<string, UInt32Value>();
        private readonly Dictionary<string, UInt32Value> _dateStyle = new Dictionary<string, UInt32Value>();
        private readonly Dictionary<string, UInt32Value> _timeStyle = new Dictionary<string, UInt32Value>();

        /// <summary>
        /// These are fallback format codes for fields that give none. The numeric default is empty,
        /// which sends GetNumberStyleIndex to cell format 1.
        /// </summary>
        private String FormatDefaultNumeric { get; set; }
        private String FormatDefaultDate { get; set; }
        private String FormatDefaultTime { get; set; }

        public Style(WorkbookPart wbp, CultureInfo cultureInfo)
        {
            WorkbookPart = wbp;
            // The culture's .NET patterns are stored as they are and later written unchanged as
            // format codes.
            FormatDefaultDate = cultureInfo.DateTimeFormat.ShortDatePattern;
            FormatDefaultTime = cultureInfo.DateTimeFormat.LongTimePattern;
            FormatDefaultNumeric = string.Empty;

            // This must come after WorkbookPart is assigned, because GenerateStyleDefault reads
            // it.
            GenerateStyleDefault();
        }

        private WorkbookPart WorkbookPart { get; set; }

        private void GenerateStyleDefault()
        {
            WorkbookStylesPart stylesPart =
                WorkbookPart.AddNewPart<WorkbookStylesPart>();
            // NumberingFormats and CellFormats start empty so GenerateStyle can append to them.
            // NumberingFormats has no Count attribute yet.
            stylesPart.Stylesheet = new Stylesheet
                                        {
                                            NumberingFormats = new NumberingFormats(),
                                            CellFormats = new CellFormats(),
                                        };

            // Font ids are 0 (regular), 1 (bold with a white color value, used by the header
            // formats) and 2 (bold with no color), all 10pt Tahoma.
            stylesPart.Stylesheet.Fonts = new Fonts(
                new Font(
                    new FontSize { Val = 10 },
                    new Color { Rgb = new HexBinaryValue { Value = "00000000" } },
                    new FontName { Val = "Tahoma" }),
                new Font(
                    new Bold(),
                    new FontSize { Val = 10 },
                    new Color { Rgb = new HexBinaryValue { Value = "FFFFFFFF" } },
                    new FontName { Val = "Tahoma" }),
                new Font(
                    new Bold(),
                    new FontSize { Val = 10 },
                    new FontName { Val = "Tahoma" })
                                     );
            // Fills 0 (none) and 1 (gray125) take the first two slots. Fill 2 is the solid fill
            // used by the header formats.
            stylesPart.Stylesheet.Fills = new Fills(
                new Fill(
                    new PatternFill { PatternType = PatternValues.None }),
                new Fill(
                    new PatternFill { PatternType = PatternValues.Gray125 }),
                new Fill(
                    new PatternFill(
                        new ForegroundColor { Rgb = new HexBinaryValue { Value = "005F735F" } })
                        {
                            PatternType = PatternValues.Solid
                        }));
            stylesPart.Stylesheet.Borders = new Borders();

            // Border 0 has no lines. border1 and border2 refer to the same Borders collection, so
            // the thin border becomes id 1 and the medium border becomes id 2.
            WorkbookPart.WorkbookStylesPart.Stylesheet.Borders.AppendChild(new Border());
            var border1 = WorkbookPart.WorkbookStylesPart.Stylesheet.Borders;
            var tmpBorder = new Border();
            tmpBorder.BottomBorder = new BottomBorder(new Color { Auto = true }) { Style = BorderStyleValues.Thin };
            tmpBorder.TopBorder = new TopBorder(new Color { Auto = true }) { Style = BorderStyleValues.Thin };
            tmpBorder.RightBorder = new RightBorder(new Color { Auto = true }) { Style = BorderStyleValues.Thin };
            tmpBorder.LeftBorder = new LeftBorder(new Color { Auto = true }) { Style = BorderStyleValues.Thin };
            border1.AppendChild(tmpBorder);
            var border2 = WorkbookPart.WorkbookStylesPart.Stylesheet.Borders;
            tmpBorder = new Border();
            tmpBorder.BottomBorder = new BottomBorder(new Color { Auto = true }) { Style = BorderStyleValues.Medium };
            tmpBorder.TopBorder = new TopBorder(new Color { Auto = true }) { Style = BorderStyleValues.Medium };
            tmpBorder.RightBorder = new RightBorder(new Color { Auto = true }) { Style = BorderStyleValues.Medium };
            tmpBorder.LeftBorder = new LeftBorder(new Color { Auto = true }) { Style = BorderStyleValues.Medium };
            border2.AppendChild(tmpBorder);

            // A cell format's index is its position in CellFormats, so the append order below
            // fixes these ids. Format 0 is plain and 1 adds the thin border. Formats 2 to 4 are
            // the left, center and right header styles. Format 5 is bold and left-aligned with the
            // thin border.
            var cellFormat0 = new CellFormat { FontId = 0, FillId = 0, BorderId = 0 };
            var cellFormat1 = new CellFormat { FontId = 0, FillId = 0, BorderId = 1 };
            var cellFormat2 = new CellFormat()
            {
                FontId = 1,
                FillId = 2,
                BorderId = 1,
                Alignment = new Alignment()
                {
                    Horizontal = HorizontalAlignmentValues.Left,
                    Vertical = VerticalAlignmentValues.Center
                },
                ApplyFill = true
            };
            var cellFormat3 = new CellFormat()
            {
                FontId = 1,
                FillId = 2,
                BorderId = 1,
                Alignment = new Alignment()
                {
                    Horizontal = HorizontalAlignmentValues.Center,
                    Vertical = VerticalAlignmentValues.Center
                },
                ApplyFill = true
            };
            var cellFormat4 = new CellFormat()
            {
                FontId = 1,
                FillId = 2,
                BorderId = 1,
                Alignment = new Alignment()
                {
                    Horizontal = HorizontalAlignmentValues.Right,
                    Vertical = VerticalAlignmentValues.Center
                },
                ApplyFill = true
            };
            var cellFormat5 = new CellFormat()
            {
                FontId = 2,
                FillId = 0,
                BorderId = 1,
                Alignment = new Alignment()
                {
                    Horizontal = HorizontalAlignmentValues.Left,
                    Vertical = VerticalAlignmentValues.Center
                }
            };

            WorkbookPart.WorkbookStylesPart.Stylesheet.CellFormats.AppendChild(cellFormat0);
            WorkbookPart.WorkbookStylesPart.Stylesheet.CellFormats.AppendChild(cellFormat1);
            WorkbookPart.WorkbookStylesPart.Stylesheet.CellFormats.AppendChild(cellFormat2);
            WorkbookPart.WorkbookStylesPart.Stylesheet.CellFormats.AppendChild(cellFormat3);
            WorkbookPart.WorkbookStylesPart.Stylesheet.CellFormats.AppendChild(cellFormat4);
            WorkbookPart.WorkbookStylesPart.Stylesheet.CellFormats.AppendChild(cellFormat5);

            // Appending children does not set this attribute. GenerateStyle increments it and
            // derives each new index from it, so it must equal the number of formats appended.
            WorkbookPart.WorkbookStylesPart.Stylesheet.CellFormats.Count = 6;

            WorkbookPart.Workbook.Save();
        }

        public UInt32Value GetHeaderStyleIndex(IField field)
        {
            // Any alignment other than Left or Right falls through to the centered header format
            // 3.
            switch (field.HeaderAlign)
            {
                case Align.Left:
                    return 2;
                case Align.Right:
                    return 4;
            }

            return 3;
        }

        private UInt32Value GenerateStyle(string format)
        {
            WorkbookStylesPart stylesPart = WorkbookPart.WorkbookStylesPart;

            // On the freshly created NumberingFormats the Count attribute is null, so it is set to
            // 0 before it is used in the id arithmetic.
            if (stylesPart.Stylesheet.NumberingFormats.Count == null)
            {
                stylesPart.Stylesheet.NumberingFormats.Count = 0;
            }

            // Ids come from the running count above the built-in range, so numbering formats get
            // ids 164, 165, 166, ... in creation order. Each one is paired with the cell format
            // appended alongside it.
            NumberingFormat newNumberItem = new NumberingFormat
            {
                NumberFormatId = 164 + stylesPart.Stylesheet.NumberingFormats.Count.Value,
                FormatCode = format
            };

            // Generated formats use the regular font, no fill and the thin border. Only the
            // numbering format differs between them.
            CellFormat cellFormat = new CellFormat
            {
                NumberFormatId = newNumberItem.NumberFormatId,
                FontId = 0,
                FillId = 0,
                BorderId = 1,
                ApplyNumberFormat = DocumentFormat.OpenXml.BooleanValue.FromBoolean(true)
            };

            // The two appends stay paired: the n-th generated cell format carries numbering id 164
            // + n.
            stylesPart.Stylesheet.NumberingFormats.AppendChild(newNumberItem);
            stylesPart.Stylesheet.CellFormats.AppendChild(cellFormat);

            // Add by one
            stylesPart.Stylesheet.NumberingFormats.Count++;
            // This has to be incremented for the return value below to point at the format just
            // appended.
            stylesPart.Stylesheet.CellFormats.Count++;

            // The workbook is saved after every new style, not once at the end.
            WorkbookPart.Workbook.Save();

            // After the defaults Count is 6. The first generated style raises it to 7 and returns
            // 6, with numbering id 164. The next one returns 7, with id 165.
            return (UInt32Value)(stylesPart.Stylesheet.CellFormats.Count - 1);
        }

        public UInt32Value GetNumberStyleIndex(string format)
        {
            // Because the numeric default is empty, a null or empty code returns 1 on the next
            // line, and null never reaches the dictionary.
            if (string.IsNullOrEmpty(format)) format = FormatDefaultNumeric;
            // With no format code, use the bordered general cell format.
            if (string.IsNullOrEmpty(format)) return 1;
            // Only the first request for a given code creates a style. Later requests for the same
            // code return the stored index.
            if (!_numericStyle.ContainsKey(format))
            {
                _numericStyle[format] = GenerateStyle(format);
            }
            return _numericStyle[format];
        }

        public UInt32Value GetDateStyleIndex(IField field)
        {
            string format = field.Format;
            // An empty field format falls back to the culture's short date pattern. The cache is
            // keyed by the resolved code, so an explicit format equal to that pattern shares its
            // entry.
            if (string.IsNullOrEmpty(format)) format = FormatDefaultDate;
            if (!_dateStyle.ContainsKey(format))
            {
                _dateStyle[format] = GenerateStyle(format);
            }
            return _dateStyle[format];
        }

        public UInt32Value GetTimeStyleIndex(IField field)
        {
            string format = field.Format;
            // This uses the culture's long time pattern as the fallback. It is cached apart from
            // dates even when the codes match.
            if (string.IsNullOrEmpty(format)) format = FormatDefaultTime;
            if (!_timeStyle.ContainsKey(format))
            {
                _timeStyle[format] = GenerateStyle(format);
            }
            return _timeStyle[format];
        }
    }
}
