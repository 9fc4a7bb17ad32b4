using System.Xml.Xsl;
using System.Xml.Serialization;
using System.Runtime.InteropServices;

namespace VALLARIX
{
    /// <summary>
    /// Exposed through IDispatch only, so COM clients bind late by name; renaming or reordering
    /// members breaks existing callers.
    /// </summary>
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _ICFEToPDFEngine
    {
        /** 
         * Il metodo prende il nome assoluto del file cfe prodotto da sdi
         * e del relativo file fo.
         */
        string GeneraPDF(ref string fileCompletePath, ref string fileFOCompletePath, ref int intModo);

        /**
         * Prende il nome assoluto del file xml , di quello xslt e del file html
         */
        string GeneraHTML(ref string fileCompletePath, ref string fileXSLCompletePath, ref string fileHTMLCompletePath, ref int intModo);

        /*
            Incapsula In Pdf
        */
        string EmbedPDF(ref string pdfFileName, ref string xmlFileCompletePath, ref string pdfFileCompletePath);

        /*
            Restituisce il nome del file temporaneo
        */
        string GetTempFileName();

        /*
            Richiama il servizio Lyfa per la generazione del pdf 
        */
        void GetPDFFromLyfaService(ref string fileCompletePath, ref string filePDFCompletePath, ref int Modo, bool fScriviNote, ref string error);
    }
}
