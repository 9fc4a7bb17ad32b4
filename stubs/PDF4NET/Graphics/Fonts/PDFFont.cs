// Stand-in for O2S PDF4NET (commercial, not served): the standard font faces and PDFFont, made into PDFsharp fonts.
using PdfSharp.Drawing;

namespace O2S.Components.PDF4NET.Graphics.Fonts
{
    public enum PDFFontFace
    {
        Helvetica
    }

    public class PDFFont
    {
        public PDFFont(PDFFontFace face, double size)
        {
            Face = face;
            Size = size;
        }

        public PDFFontFace Face { get; private set; }

        public double Size { get; private set; }

        internal XFont GetXFont(bool bold, bool italic, double size)
        {
            var style = bold ? (italic ? XFontStyleEx.BoldItalic : XFontStyleEx.Bold) : (italic ? XFontStyleEx.Italic : XFontStyleEx.Regular);
            return new XFont(Face.ToString(), size, style);
        }
    }
}
