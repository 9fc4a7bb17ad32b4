/*
 * Exposes to COM a web-service client. Callers set credentials, configuration XML and the
 * request/response write flags as properties. They then call operations that log in, list and
 * download orders into PELLATEC_COLLECTIONS, and render an order's XML as HTML or PDF.
 */
using System;
using System.Runtime.InteropServices;
using Microsoft.Win32;
using RestSharp;
using SolraDex.Alyante.Security;
using Newtonsoft.Json;
using System.Xml.XPath;

namespace GARLEREL
{
    /// <summary>
    /// Interface
    /// </summary>
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [ComVisible(true)]
    public interface _ICLS_NSOWS
    {
        string Username { get; set; }
        string Password { get; set; }
        string ConfigXML { get; set; }

        bool WriteRequest { get; set; }
        bool WriteResponse { get; set; }

        /// <summary>
        /// Apart from Terminate, each operation returns its results through ref parameters and
        /// reports failure text in the ref error string.
        /// </summary>
        void Login(ref string versioneservizio, ref string token, ref string error);
        void ListOrders(String RecipientId, DateTime	DataInizioInterrogazione, ref PELLATEC_COLLECTIONS ElencoDocumenti, ref string error);
        void DownloadOrders(String HubId, ref PELLATEC_COLLECTIONS ElencoDocumenti, ref string error);
        void TrasformOrder2HTML(string XMLFormatNSOOrder, ref string HTMLFormatNSOOrder, ref string error);
        void TrasformOrder2PDF(String XMLFormatNSOOrder, ref object PDFFormatNSOOrder, ref string error);
        void Terminate();
    }
}
