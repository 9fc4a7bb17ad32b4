// Part of the PDF4NET stand-in: gives PDFsharp the machine's font files for the faces that PDF4NET knows by name
// (Helvetica is drawn with a sans-serif font: Arial on Windows, Liberation Sans or DejaVu Sans elsewhere).
using System;
using System.IO;
using System.Linq;
using PdfSharp.Fonts;

namespace O2S.Components.PDF4NET
{
    internal class SystemFontResolver : IFontResolver
    {
        // Candidate files of each sans-serif family: regular, bold, italic, bold italic.
        private static readonly string[][] SansFiles =
        {
            new[] { "arial.ttf", "arialbd.ttf", "ariali.ttf", "arialbi.ttf" },
            new[] { "LiberationSans-Regular.ttf", "LiberationSans-Bold.ttf", "LiberationSans-Italic.ttf", "LiberationSans-BoldItalic.ttf" },
            new[] { "DejaVuSans.ttf", "DejaVuSans-Bold.ttf", "DejaVuSans-Oblique.ttf", "DejaVuSans-BoldOblique.ttf" },
        };

        public FontResolverInfo ResolveTypeface(string familyName, bool bold, bool italic)
        {
            int style = (bold ? 1 : 0) + (italic ? 2 : 0);
            foreach (var family in SansFiles)
            {
                string path = FindFont(family[style]);
                if (path != null)
                    return new FontResolverInfo(path);
                // A family without the styled file is drawn from its regular file, styled by PDFsharp.
                path = FindFont(family[0]);
                if (path != null)
                    return new FontResolverInfo(path, bold, italic);
            }
            return null;
        }

        public byte[] GetFont(string faceName)
        {
            return File.ReadAllBytes(faceName);
        }

        private static string FindFont(string fileName)
        {
            string windowsFonts = Environment.GetFolderPath(Environment.SpecialFolder.Fonts);
            foreach (var dir in new[] { windowsFonts, "/usr/share/fonts", "/usr/local/share/fonts", "/Library/Fonts" })
            {
                if (string.IsNullOrEmpty(dir) || !Directory.Exists(dir))
                    continue;
                string found = Directory.EnumerateFiles(dir, fileName, SearchOption.AllDirectories).FirstOrDefault();
                if (found != null)
                    return found;
            }
            return null;
        }
    }
}
