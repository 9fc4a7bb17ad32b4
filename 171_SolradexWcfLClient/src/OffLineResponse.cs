using System;
using System.Runtime.InteropServices;

namespace Solradex.WcfLClient {
    [ComVisible(true)]
    [ProgId("Solradex.WcfLC.OffLineValidator")]
    [ClassInterface(ClassInterfaceType.None)]
    [ComDefaultInterface(typeof(IOffLineLineResponse))]
	[Guid("ADFA20CC-65F8-4DB5-B004-636128631F34")]
    // Questa classe espone l'informazione di risposta ricevuta dalla validazione di licenza off-line
    public class OffLineResponse : IOffLineLineResponse {
        string IOffLineLineResponse.ComunicationException {
            get {
                return ComunicationException;
            }
            set {
                ComunicationException = value;
            }
        }
        bool IOffLineLineResponse.HasComunicationException() {
            return HasComunicationException();
        }

        string IOffLineLineResponse.XmlOut {
            get {
                return XmlOut;
            }
            set {
                XmlOut = value;
            }
        }

        string IOffLineLineResponse.xmlError {
            get {
                return xmlError;
            }
            set {
                xmlError = value;
            }
        }


        public string XmlOut { get; set; }
        public string xmlError { get; set; }

#region Esito della comunicazione
        // HasComunicationException : se true, la validazione e' andata in errore!!!
        // ComunicationException : se la validazione e' andata in errore, ne riporta il messaggio
        public string ComunicationException { get; set; }

        public bool HasComunicationException() { return !string.IsNullOrEmpty(ComunicationException); }
#endregion

    }

}
