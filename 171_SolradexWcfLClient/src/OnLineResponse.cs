/*
 * Carries the outcome of an on-line license validation to COM and .NET callers: company code,
 * terminal signature status and description, the XML fields and an error message. Each
 * IOnLineResponse member forwards to a public auto-property, so both views share one state.
 * OnLineValidator fills it. On failure it sets TermSignStatus to Unknow and fills
 * ComunicationException, and leaves the other fields untouched. There is no constructor, so the
 * strings start as null and TermSignStatus starts at the enum's zero value.
 */
using System;
using System.Runtime.InteropServices;

namespace Solradex.WcfLClient {
    [ComVisible(true)]
    [ProgId("Solradex.WcfLC.OnLineValidator")]
    [ClassInterface(ClassInterfaceType.None)]
    [ComDefaultInterface(typeof(IOnLineResponse))]
	[Guid("F996C51C-FB2B-4A26-B75A-2E4E17B3235C")]
    // Questa classe espone l'informazione di risposta ricevuta dalla validazione di licenza on-line
    public class OnLineResponse : IOnLineResponse {
        /// <summary>
        /// Explicit interface members are the COM-visible surface; they hold no state of their own.
        /// </summary>
        string IOnLineResponse.CompanyCode {
            get {
                return CompanyCode;
            }
            set {
                CompanyCode = value;
            }
        }

        string IOnLineResponse.ComunicationException {
            get {
                return ComunicationException;
            }
            set {
                ComunicationException = value;
            }
        }
        bool IOnLineResponse.HasComunicationException() {
            return HasComunicationException();
        }

        string IOnLineResponse.XmlOut {
            get {
                return XmlOut;
            }
            set {
                XmlOut = value;
            }
        }

        string IOnLineResponse.xmlError {
            get {
                return xmlError;
            }
            set {
                xmlError = value;
            }
        }
        string IOnLineResponse.PortalXmlIn {
            get {
                return PortalXmlIn;
            }
            set {
                PortalXmlIn = value;
            }
        }

#region Stato della firma
        SignatureStatus IOnLineResponse.TermSignStatus {
            get {
                return TermSignStatus;
            }
            set {
                TermSignStatus = value;
            }
        }
        string IOnLineResponse.TermSignDescription {
            get {
                return TermSignDescription;
            }
            set {
                TermSignDescription = value;
            }
        }
#endregion

#region Codice azienda
        public string CompanyCode { get; set; }
#endregion
#region Stato della firma
        /// <summary>
        /// Filled by OnLineValidator by numeric value from the validation result's status enum.
        /// </summary>
        public SignatureStatus TermSignStatus { get; set; }
        public string TermSignDescription {get;set;}
#endregion

        public string XmlOut { get; set; }
        public string xmlError { get; set; }
        /// <summary>
        /// Copied from the result's portalXmlIn; it is not the xmlIn the caller passed to Validate.
        /// </summary>
        public string PortalXmlIn { get; set; }

#region Esito della comunicazione
        // HasComunicationException : se true, la validazione e' andata in errore!!!
        // ComunicationException : se la validazione e' andata in errore, ne riporta il messaggio
        public string ComunicationException { get; set; }

        /// <summary>
        /// Null and empty both mean success, so a freshly created instance reports no error.
        /// </summary>
        public bool HasComunicationException() { return !string.IsNullOrEmpty(ComunicationException); }
#endregion

    }

}
