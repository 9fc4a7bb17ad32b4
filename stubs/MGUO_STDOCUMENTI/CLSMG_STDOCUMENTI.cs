// Stand-in for the VB6 COM server that prints and exports warehouse documents (MGUO_STDOCUMENTI,
// found by its ProgId MGUO_STDOCUMENTI.CLSMG_STDOCUMENTI through the session's VB6 bridge). The report
// engine and its document layouts are not rebuilt: exporting a document in the Acrobat format writes
// a one-page PDF (PercorsoFileDaGenerare\NomeFileDaGenerare.pdf) that carries the title of the print,
// the company and the registration number; any other format, or a missing file name, sets Stato to a
// non-zero value with its Descrizione. Members: those that 076's ExportPDFDocumentoService sets and calls.
using System;
using System.Globalization;
using System.IO;
using System.Runtime.InteropServices;
using System.Text;

namespace MGUO_STDOCUMENTI
{
    [ProgId("MGUO_STDOCUMENTI.CLSMG_STDOCUMENTI")]
    public class CLSMG_STDOCUMENTI : IDisposable
    {
        /// <summary>The export format of the VB6 enumeration tsTipoEsportazione that writes a PDF file.</summary>
        public const int TsFileAcrobat = 7;

        /// <summary>The session's active interface and ADO connection, assigned by the COM bridge.</summary>
        public object ActiveInterface { get; set; }

        public object ADOConnection { get; set; }

        public string ADOConnectionString { get; set; }

        public object CodiceDitta { get; set; }

        public string Diretta_TitoloStampa { get; set; }

        /// <summary>The export format (a value of the enumeration tsTipoEsportazione of the caller).</summary>
        public object FormatoEsportazioneStampa { get; set; }

        public string NomeFileDaGenerare { get; set; }

        public string PercorsoFileDaGenerare { get; set; }

        public long Stato { get; set; }

        public object Descrizione { get; set; }

        /// <summary>
        /// Exports the document of the registration number into the file named by the path and file
        /// name properties (the extension is added for the format).
        /// </summary>
        public void EsportaDocumento(string fstrNumreg)
        {
            Stato = 0;
            Descrizione = null;
            if (FormatoEsportazioneStampa == null || Convert.ToInt32(FormatoEsportazioneStampa, CultureInfo.InvariantCulture) != TsFileAcrobat)
            {
                Stato = 1;
                Descrizione = string.Format(CultureInfo.InvariantCulture, "Formato di esportazione {0} non disponibile", Convert.ToInt32(FormatoEsportazioneStampa, CultureInfo.InvariantCulture));
                return;
            }
            if (string.IsNullOrEmpty(NomeFileDaGenerare) || string.IsNullOrEmpty(PercorsoFileDaGenerare) || string.IsNullOrEmpty(fstrNumreg))
            {
                Stato = 2;
                Descrizione = "Documento o file da generare non indicato";
                return;
            }
            var path = Path.Combine(PercorsoFileDaGenerare, NomeFileDaGenerare + ".pdf");
            File.WriteAllBytes(path, Pdf(new[]
            {
                Diretta_TitoloStampa ?? string.Empty,
                "Ditta: " + Convert.ToString(CodiceDitta, CultureInfo.InvariantCulture),
                "Documento: " + fstrNumreg
            }));
        }

        /// <summary>A one-page A4 PDF with the lines of text in Helvetica (also the LEBO_ACQCERVED stand-in's reports).</summary>
        public static byte[] Pdf(string[] lines)
        {
            var content = new StringBuilder("BT /F1 14 Tf 56 780 Td 18 TL");
            foreach (var line in lines)
            {
                content.Append(" (").Append(line.Replace("\\", "\\\\").Replace("(", "\\(").Replace(")", "\\)")).Append(") Tj T*");
            }
            content.Append(" ET");
            var objects = new[]
            {
                "<< /Type /Catalog /Pages 2 0 R >>",
                "<< /Type /Pages /Kids [3 0 R] /Count 1 >>",
                "<< /Type /Page /Parent 2 0 R /MediaBox [0 0 595 842] /Resources << /Font << /F1 4 0 R >> >> /Contents 5 0 R >>",
                "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica /Encoding /WinAnsiEncoding >>",
                string.Format(CultureInfo.InvariantCulture, "<< /Length {0} >>\nstream\n{1}\nendstream", Encoding.GetEncoding(1252).GetByteCount(content.ToString()), content)
            };
            var encoding = Encoding.GetEncoding(1252);
            using (var stream = new MemoryStream())
            {
                Action<string> write = s => { var b = encoding.GetBytes(s); stream.Write(b, 0, b.Length); };
                write("%PDF-1.4\n");
                var offsets = new long[objects.Length];
                for (int i = 0; i < objects.Length; i++)
                {
                    offsets[i] = stream.Position;
                    write(string.Format(CultureInfo.InvariantCulture, "{0} 0 obj\n{1}\nendobj\n", i + 1, objects[i]));
                }
                var xref = stream.Position;
                write(string.Format(CultureInfo.InvariantCulture, "xref\n0 {0}\n0000000000 65535 f \n", objects.Length + 1));
                foreach (var offset in offsets) write(string.Format(CultureInfo.InvariantCulture, "{0:D10} 00000 n \n", offset));
                write(string.Format(CultureInfo.InvariantCulture, "trailer\n<< /Size {0} /Root 1 0 R >>\nstartxref\n{1}\n%%EOF\n", objects.Length + 1, xref));
                return stream.ToArray();
            }
        }

        public void Dispose()
        {
            ActiveInterface = null;
            ADOConnection = null;
        }
    }
}
