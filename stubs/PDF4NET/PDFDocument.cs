// Stand-in for O2S PDF4NET (commercial, not served): PDFDocument and PDFPage with the members 168 calls.
// The document is built and written by PDFsharp.
using System.Collections.Generic;
using System.IO;
using O2S.Components.PDF4NET.Graphics;
using PdfSharp.Fonts;
using PdfSharp.Pdf;

namespace O2S.Components.PDF4NET
{
    /// <summary>A PDF document: pages are added to it and it is written out as bytes.</summary>
    public class PDFDocument
    {
        private readonly PdfDocument _document = new PdfDocument();
        private readonly List<PDFPage> _pages = new List<PDFPage>();

        static PDFDocument()
        {
            // PDFsharp needs font files to measure and embed text; where the program has set no resolver,
            // the fonts are looked up among the machine's font files.
            if (GlobalFontSettings.FontResolver == null)
                GlobalFontSettings.FontResolver = new SystemFontResolver();
        }

        /// <summary>The licence serial of the library; kept as given.</summary>
        public string SerialNumber { get; set; }

        /// <summary>Adds an empty A4 page at the end of the document.</summary>
        public PDFPage AddPage()
        {
            var page = new PDFPage(_document.AddPage());
            _pages.Add(page);
            return page;
        }

        /// <summary>Returns the whole document in PDF format.</summary>
        public byte[] GetPDFAsByteArray()
        {
            foreach (var page in _pages)
                page.Canvas.Close();
            using (var stream = new MemoryStream())
            {
                _document.Save(stream, false);
                return stream.ToArray();
            }
        }
    }

    /// <summary>A page of a PDFDocument; sizes are in points.</summary>
    public class PDFPage
    {
        private readonly PdfPage _page;

        internal PDFPage(PdfPage page)
        {
            _page = page;
            Canvas = new PDFGraphics(page);
        }

        public PDFGraphics Canvas { get; private set; }

        public double Width { get { return _page.Width.Point; } }

        public double Height { get { return _page.Height.Point; } }
    }
}
