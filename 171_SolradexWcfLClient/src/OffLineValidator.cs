using System;
using System.Runtime.InteropServices;
using Solradex.WcfLSLib;
using Solradex.WcfLSLib.LiballAdapter;
using Solradex.WcfLC.TSServiceRef;
using System.ServiceModel;

namespace Solradex.WcfLClient {
    [ComVisible(true)]
    [ProgId("Solradex.WcfLC.OffLineValidator")]
    [ClassInterface(ClassInterfaceType.None)]
    [ComDefaultInterface(typeof(IOffLineValidator))]
	[Guid("52166A00-5BC2-4E7C-8741-8DF7844EBC74")]
    // Consente la validazione da client/o da server remoto di licenza off-line
    public class OffLineValidator : IOffLineValidator {
        public OffLineResponse ValidateLicence(string portalXmlOut, string serverAddress) {
            if (!string.IsNullOrEmpty(serverAddress)) {
                // VALIDAZIONE SERVER
                return ValidateLicenceByAppServer(portalXmlOut, serverAddress);
            } else {
                // VALIDAZIONE CLIENT INTRA-PROCESS/INTRANET
                return ValidateLicenceFromClient(portalXmlOut);
            }
            
        }

        private OffLineResponse ValidateLicenceFromClient(string portalXmlOut) {
            OffLineResponse rv = new OffLineResponse();
            try {
                // costruisco il validatore off-line
                Solradex.WcfLSLib.LiballAdapter.OffLineValidator validator = new Solradex.WcfLSLib.LiballAdapter.OffLineValidator();
                // eseguo la validazione
                Solradex.WcfLSLib.OffLineValidationResult validationResult = validator.Validate(portalXmlOut);
                // formalizzo i risultati della verifica
                rv.xmlError = validationResult.xmlError;
                rv.XmlOut = validationResult.xmlResponse;
            } catch (Exception ex) {
                // riempio le informazioni sull'eccezione (se esiste)
                rv.ComunicationException = ExcHelper.FormatFullErrMessages(ex);
            }
            return rv;
        }

        private OffLineResponse ValidateLicenceByAppServer(string portalXmlOut, string serverAddress) {
            OffLineResponse rv = new OffLineResponse();
            try {
                // avvio la validazione tramite application server
                Solradex.WcfLC.TSServiceRef.OffLineValidationResult off = ValidateOffLineLicenceByAppServer(portalXmlOut, serverAddress);
                // formalizzo i risultati della verifica
                rv.xmlError = off.xmlError;
                rv.XmlOut = off.xmlResponse;
            } catch (Exception ex) {
                // riempio le informazioni sull'eccezione (se esiste)
                rv.ComunicationException = ExcHelper.FormatFullErrMessages(ex);
            }
            return rv;
        }

        private Solradex.WcfLC.TSServiceRef.OffLineValidationResult ValidateOffLineLicenceByAppServer(string portalXmlOut, string serveraddress) {
            // formo le informazioni dell'endpoint
            EndpointAddress endpointAddress = HttpUtility.CreateHttpEndpoint(serveraddress);
            // formo le informazioni sul 'formato' da tasmettere via http
            System.ServiceModel.Channels.Binding httpBinding = HttpUtility.CreateHttpBinding();
            // avvio la comunicazione
            TSLicenceServiceClient cl = new TSLicenceServiceClient(httpBinding, endpointAddress);
            // chiamo il metodo di validazione
            Solradex.WcfLC.TSServiceRef.OffLineValidationResult ovr = cl.ValidateOfflineLicence(portalXmlOut);
            // chiudo la comunicazione
            cl.Close();
            return ovr;
        }

        OffLineResponse IOffLineValidator.ValidateLicence(string portalXmlOut, string serverAddress) { return ValidateLicence(portalXmlOut, serverAddress); }
    }
}
