// Stand-in for O2S PDF4NET (commercial, not served): the page canvas with the drawing calls 168 makes
// (plain text and an HTML text box), drawn by PDFsharp.
using System;
using System.Collections.Generic;
using System.Net;
using System.Text.RegularExpressions;
using O2S.Components.PDF4NET.Graphics.Fonts;
using O2S.Components.PDF4NET.Graphics.Shapes;
using PdfSharp.Drawing;
using PdfSharp.Pdf;

namespace O2S.Components.PDF4NET.Graphics
{
    public enum PDFTextAlign
    {
        TopLeft
    }

    public enum PDFClipText
    {
        /// <summary>Only whole lines that fit in the box are drawn.</summary>
        ClipLines
    }

    public class PDFTextFormatOptions
    {
        public PDFTextAlign Align { get; set; }

        public PDFClipText ClipText { get; set; }
    }

    public class PDFRgbColor
    {
        public PDFRgbColor(int r, int g, int b)
        {
            Color = XColor.FromArgb(r, g, b);
        }

        internal XColor Color { get; private set; }
    }

    public class PDFBrush
    {
        public PDFBrush(PDFRgbColor color)
        {
            Brush = new XSolidBrush(color.Color);
        }

        internal XBrush Brush { get; private set; }
    }

    /// <summary>The drawing surface of a page; coordinates are points from the top left corner.</summary>
    public class PDFGraphics
    {
        private readonly PdfPage _page;
        private XGraphics _gfx;

        internal PDFGraphics(PdfPage page)
        {
            _page = page;
        }

        private XGraphics Gfx
        {
            get { return _gfx ?? (_gfx = XGraphics.FromPdfPage(_page)); }
        }

        internal void Close()
        {
            if (_gfx != null)
            {
                _gfx.Dispose();
                _gfx = null;
            }
        }

        /// <summary>Draws one line of text with its top left corner at (x, y), turned by rotation degrees.</summary>
        public void DrawText(string text, PDFFont font, PDFBrush brush, double x, double y, double rotation, PDFTextAlign align)
        {
            var state = Gfx.Save();
            if (rotation != 0)
                Gfx.RotateAtTransform(-rotation, new XPoint(x, y));
            Gfx.DrawString(text, font.GetXFont(false, false, font.Size), brush.Brush, x, y, XStringFormats.TopLeft);
            Gfx.Restore(state);
        }

        /// <summary>
        /// Draws text marked with simple HTML (b, i, font size, br) inside the box, wrapping words at its width.
        /// </summary>
        public void DrawHTMLTextBox(string htmlText, PDFFont font, PDFPen pen, PDFBrush brush, double x, double y,
            double width, double height, PDFTextFormatOptions options, double rotation)
        {
            var state = Gfx.Save();
            if (rotation != 0)
                Gfx.RotateAtTransform(-rotation, new XPoint(x, y));

            var lines = new List<List<Word>>();
            var line = new List<Word>();
            double lineWidth = 0;
            var spaceBefore = false;

            foreach (var run in ParseHtml(htmlText, font))
            {
                if (run.Text == null)
                {
                    // <br/>: an empty line keeps the height of the current font
                    if (line.Count == 0)
                        line.Add(new Word { Text = "", Font = run.Font });
                    lines.Add(line);
                    line = new List<Word>();
                    lineWidth = 0;
                    spaceBefore = false;
                    continue;
                }

                foreach (Match m in Regex.Matches(run.Text, @"(\s*)(\S+)|(\s+)"))
                {
                    if (m.Groups[3].Success)
                    {
                        spaceBefore = true;
                        continue;
                    }
                    spaceBefore |= m.Groups[1].Length > 0;
                    var word = new Word { Text = m.Groups[2].Value, Font = run.Font };
                    word.Width = Gfx.MeasureString(word.Text, word.Font).Width;
                    double space = spaceBefore && line.Count > 0 ? Gfx.MeasureString(" ", word.Font).Width : 0;
                    if (line.Count > 0 && lineWidth + space + word.Width > width)
                    {
                        lines.Add(line);
                        line = new List<Word>();
                        lineWidth = 0;
                        space = 0;
                    }
                    word.X = lineWidth + space;
                    lineWidth = word.X + word.Width;
                    line.Add(word);
                    spaceBefore = false;
                }
            }
            if (line.Count > 0)
                lines.Add(line);

            double top = y;
            foreach (var l in lines)
            {
                double lineHeight = 0, ascent = 0;
                foreach (var w in l)
                {
                    lineHeight = Math.Max(lineHeight, w.Font.GetHeight());
                    ascent = Math.Max(ascent, w.Font.Size * w.Font.Metrics.Ascent / w.Font.Metrics.UnitsPerEm);
                }
                if (options != null && options.ClipText == PDFClipText.ClipLines && top + lineHeight > y + height)
                    break;
                foreach (var w in l)
                    if (w.Text.Length > 0)
                        Gfx.DrawString(w.Text, w.Font, brush.Brush, x + w.X, top + ascent, XStringFormats.BaseLineLeft);
                top += lineHeight;
            }

            Gfx.Restore(state);
        }

        private class Word
        {
            public string Text;
            public XFont Font;
            public double X;
            public double Width;
        }

        private class Run
        {
            public string Text;   // null for a line break
            public XFont Font;
        }

        /// <summary>Splits the marked text into runs of plain text, each with the font its tags give.</summary>
        private static IEnumerable<Run> ParseHtml(string html, PDFFont font)
        {
            int bold = 0, italic = 0;
            var sizes = new Stack<double>();
            sizes.Push(font.Size);

            foreach (Match m in Regex.Matches(html, @"<(/?)(\w+)([^>]*)>|[^<]+"))
            {
                if (!m.Groups[2].Success)
                {
                    yield return new Run { Text = WebUtility.HtmlDecode(m.Value), Font = font.GetXFont(bold > 0, italic > 0, sizes.Peek()) };
                    continue;
                }
                bool closing = m.Groups[1].Length > 0;
                switch (m.Groups[2].Value.ToLowerInvariant())
                {
                    case "br":
                        yield return new Run { Text = null, Font = font.GetXFont(bold > 0, italic > 0, sizes.Peek()) };
                        break;
                    case "b":
                    case "strong":
                        bold += closing ? (bold > 0 ? -1 : 0) : 1;
                        break;
                    case "i":
                    case "em":
                        italic += closing ? (italic > 0 ? -1 : 0) : 1;
                        break;
                    case "font":
                        if (closing)
                        {
                            if (sizes.Count > 1) sizes.Pop();
                        }
                        else
                        {
                            var size = Regex.Match(m.Groups[3].Value, @"size\s*=\s*['""]?([0-9.]+)");
                            sizes.Push(size.Success ? double.Parse(size.Groups[1].Value, System.Globalization.CultureInfo.InvariantCulture) : sizes.Peek());
                        }
                        break;
                }
            }
        }
    }
}
