/*
 * Declares the dual COM interface through which late-bound and early-bound callers reach QUAVEREL:
 * initialization, the remote lookups and conversions, and local attachment handling. Apart from
 * EmbedPDF, these methods report failures in the ref string errori. Void methods return their
 * results through ref parameters.
 */
using System.Runtime.InteropServices;

namespace QUAVEREL
{
    /// <summary>
    /// Dichiarazione pubblica dei membri della classe <see cref="QUAVEREL"/>.
    /// </summary>
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IQUAVEREL
    {
        bool Running { get; set; }
        void Inizializza(CInitParameters _initParameters, ref string errori);
        void InizializzaAsync(CInitParameters _initParameters, ref string errori);

        string GetAlbenixID(string CFDitta, ref string errori);
        string GetXML(string companyID, string hubId, ref string errori);
        /// <summary>
        /// dicituratestata is optional and defaults to empty. formato picks one of two output
        /// variants, 0 or 1.
        /// </summary>
        void GetHTML(string xmlFattura, int formato, bool hideToolbar, ref string htmlFileContent, ref string errori, string dicituratestata = "");
        void GetPDF(string xmlFattura, int formato, ref object pdfFileContent, ref string errori, string dicituratestata = "");

        object GetAttachments(string xmlFattura, ref string errori);
        string GetGUID();
        void Dispose();

        string EmbedPDF(ref string pdfFileName, ref string xmlFileCompletePath, ref string pdfFileCompletePath);
    }
}
