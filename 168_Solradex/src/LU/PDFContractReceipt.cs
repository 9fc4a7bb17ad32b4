/*
 * Builds a one-page PDF receipt stating whether a user accepted or declined the end-user contract,
 * using the PDF4NET library, and returns it as a Base64 string that WritePDFFile can later decode
 * to disk. The receipt body is HTML with the tokens VAR_DATA, VAR_ORA and VAR_CLIENTE, which are
 * replaced with the date, the time and the user before the text is drawn. Every document is
 * created through CreatePDFDocument, so each one gets the library serial number.
 */
using System;
using O2S.Components.PDF4NET;
using O2S.Components.PDF4NET.Graphics;
using O2S.Components.PDF4NET.Graphics.Fonts;
using System.IO;
using O2S.Components.PDF4NET.Graphics.Shapes;
using System.Runtime.InteropServices;

namespace Solradex.LU
{
    [ComVisible(true),
    Guid("3658F7B5-7E26-4B1E-AC1B-522908EA7949"),
    ProgId("Solradex.LU.PDFContractReceipt"),
    ClassInterface(ClassInterfaceType.None)]
    public class PDFContractReceipt: IPDFContractReceipt
    {
        /// <summary>
        /// Sets the library SerialNumber on each new document before any page is added.
        /// </summary>
        private PDFDocument CreatePDFDocument()
        {
            PDFDocument doc = new PDFDocument();
            doc.SerialNumber = "PDF4NET-SERIAL-NUMBER-PLACEHOLDER";
            return doc;
        }

        public string GetEndUserContractReceipt(string user, bool isContractAccepted)
        {
            // DateTime.MinValue acts as a marker meaning no time was given, which the other
            // overload replaces with the current date and time.
            return GetEndUserContractReceipt(DateTime.MinValue, user, isContractAccepted);
        }

        public string GetEndUserContractReceipt(DateTime dayAndTime, string user, bool isContractAccepted)
        {
            string pdfContentBase64 = string.Empty;

            try
            {
                PDFDocument doc = CreatePDFDocument();
                PDFPage page = doc.AddPage();

                PDFBrush blackBrush = new PDFBrush(new PDFRgbColor(0, 0, 0));
                string titleStr;
                
                if (isContractAccepted)
                    titleStr = "Ricevuta di accettazione del contratto utilizzatore finale";
                else
                    titleStr = "Ricevuta di non accettazione del contratto utilizzatore finale";

                // The heading is drawn in 18-point Helvetica with its top-left corner at 30, 40 in
                // page units; the body box starts lower, at 80, to leave room for it.
                page.Canvas.DrawText(titleStr, new PDFFont(PDFFontFace.Helvetica, 18), blackBrush, 30f, 40f, 0f, PDFTextAlign.TopLeft);

                PDFFont bodyFont = new PDFFont(PDFFontFace.Helvetica, 10);

                PDFTextFormatOptions opt = new PDFTextFormatOptions();
                opt.Align = PDFTextAlign.TopLeft;                
                // ClipLines makes the text box clip lines that fall outside its bounds, and the
                // document holds only the single page added above.
                opt.ClipText = PDFClipText.ClipLines;

                if (isContractAccepted)
                {
                    // titleStr is reused here for the body; the accepted variant lists the
                    // contract clauses expressly approved, the declined variant only states the
                    // refusal, and both end with the signature line.
                    titleStr = "In data <font size='12'><b>VAR_DATA</b></font>, alle ore <font size='12'><b>VAR_ORA</b></font>, il cliente <font size='12'><b>VAR_CLIENTE</b></font> ha (i) preso visione e confermato l'accettazione delle <i>\"Condizioni generali di utilizzo prodotti software e servizi di aggiornamento, assistenza e manutenzione\"</i>, nonchè (ii) ai sensi degli artt. 1341, comma 2, e 1342 c.c., esaminato attentamente e accettato espressamente le seguenti clausole delle <i>\"Condizioni generali di utilizzo prodotti software e servizi di aggiornamento, assistenza e manutenzione\"</i>:<br/>";
                    titleStr += "<br/>  -art. 1 (Limiti della licenza d'uso);";
                    titleStr += "<br/>  -art. 3.4 (Sospensione del servizio in caso di utilizzo di software contraffatto o non originale della Licenziante);";
                    titleStr += "<br/>  -art. 5 (Uso del Software);";
                    titleStr += "<br/>  -art. 6 (Corrispettivi, aggiornamento e pagamenti);";
                    titleStr += "<br/>  -art. 7 (Divieto di cessione e copiatura);";
                    titleStr += "<br/>  -art. 10 (Garanzia limitata);";
                    titleStr += "<br/>  -art. 11 (Esclusione di responsabilità in caso di cessazione del servizio di assistenza e manutenzione);";
                    titleStr += "<br/>  -art. 12 (Durata, recesso e risoluzione);";
                    titleStr += "<br/>  -art. 13 (Limitazione di responsabilità);";
                    titleStr += "<br/>  -art. 14 (Diritti di proprietà intellettuale);";
                    titleStr += "<br/>  -art. 15.2 (Conseguenze in caso di violazione del divieto di storno);";
                    titleStr += "<br/>  -art. 16 (Riservatezza);";
                    titleStr += "<br/>  -art. 18 (Legge applicabile e foro esclusivamente competente);";
                    titleStr += "<br/>  -art. 19.1 (Modifiche unilaterali del contratto).";
                    titleStr += "<br/><br/>";
                    titleStr += "<br/><font size='12'><b>SolraDex S.p.A.</b></font>";
                }
                else
                {
                    titleStr = "In data <font size='12'><b>VAR_DATA</b></font>, alle ore <font size='12'><b>VAR_ORA</b></font>, il cliente <font size='12'><b>VAR_CLIENTE</b></font> ha (i) preso visione e <font size='12'><b>non ha accettato</b></font> le <i>\"Condizioni generali di utilizzo prodotti software e servizi di aggiornamento, assistenza e manutenzione\"</i>.";                
                    titleStr += "<br/><br/>";
                    titleStr += "<br/><font size='12'><b>SolraDex S.p.A.</b></font>";                
                }

                // Date and time follow the current culture's short formats; when no time was
                // passed, the date comes from Today and the time from Now, read separately.
                if (dayAndTime != DateTime.MinValue)
                {
                    titleStr = titleStr.Replace("VAR_DATA", dayAndTime.ToShortDateString());
                    titleStr = titleStr.Replace("VAR_ORA", dayAndTime.ToShortTimeString());
                }
                else
                {
                    titleStr = titleStr.Replace("VAR_DATA", DateTime.Today.ToShortDateString());
                    titleStr = titleStr.Replace("VAR_ORA", DateTime.Now.ToShortTimeString());
                }

                // Every VAR_CLIENTE occurrence gets the user string; a null user removes the token
                // entirely, because String.Replace treats a null replacement as empty.
                titleStr = titleStr.Replace("VAR_CLIENTE", user);

                // The box keeps a 30-unit margin on the left and right (width page.Width - 60) and
                // spans from 80 down to 20 units above the bottom edge (height page.Height - 100).
                page.Canvas.DrawHTMLTextBox(titleStr,
                    bodyFont, null, blackBrush,
                    30, 80,
                    page.Width - 60, page.Height - 100, opt, 0);

                // Any failure while building or saving is swallowed by the catch below, so callers
                // receive an empty string rather than an exception.
                byte[] b = doc.GetPDFAsByteArray();
                pdfContentBase64 = Convert.ToBase64String(b);
            }
            catch (Exception)
            {
            }

            return pdfContentBase64;
        }

        public void WritePDFFile(string pdfContentBase64, string pathFile)
        {
            try
            {
                // A null or empty string writes nothing and returns quietly; otherwise the decoded
                // bytes replace any existing file at pathFile, and decoding or I/O errors are
                // rethrown unchanged.
                if (string.IsNullOrEmpty(pdfContentBase64))
                    return;

                byte[] bytes = Convert.FromBase64String(pdfContentBase64);
                File.WriteAllBytes(pathFile, bytes);
            }
            catch (Exception)
            {
                throw;
            }
        }
    }
}
