/*
 * Validates a license on-line, either in-process or through a remote TSLicenceService over HTTP,
 * and returns an OnLineResponse. Validate logs each request and then picks the path from
 * serverAddress. Each path first copies SenderIdInfo into its own SenderInfo type: the library's
 * type for the local validator, the service-proxy type for the remote call. Each path then maps
 * the result fields into the response. Validation errors become ComunicationException plus an
 * Unknow status instead of exceptions. Code outside the try blocks can still throw to the caller.
 */
using System;
using System.Runtime.InteropServices;
using Solradex.WcfLSLib;
using Solradex.WcfLC.TSServiceRef;
using Solradex.WcfLSLib.LiballAdapter;
using System.ServiceModel;
using System.ServiceModel.Channels;

namespace Solradex.WcfLClient {
   [ComVisible(true)]
    [ProgId("Solradex.WcfLC.OnLineValidator")]
    [ClassInterface(ClassInterfaceType.None)]
    [ComDefaultInterface(typeof(IOnLineValidator))]
	[Guid("1AAA2937-486E-4070-A86E-FB5E0F61F0D0")]
    // Consente la validazione da client/o da server remoto di licenza on-line
    public class OnLineValidator : IOnLineValidator {
        /// <summary>
        /// COM entry point; it only forwards to the public Validate.
        /// </summary>
        OnLineResponse IOnLineValidator.Validate(SenderIdInfo senderIdInfo, string xmlIn, string serverAddress) { return Validate(senderIdInfo, xmlIn, serverAddress); }
        
        public OnLineResponse Validate(SenderIdInfo senderIdInfo, string xmlIn, string serverAddress) {

            // Logged before the path is chosen, so requests on both paths are recorded.
            Singleton<Log4netAdapter>.Instance.Info("****New Validation request!");

            // A null or empty serverAddress selects the in-process path.
            if (!string.IsNullOrEmpty(serverAddress)) {
                // VALIDAZIONE CLIENT/SERVER
                return ValidateByAppServer(senderIdInfo, xmlIn, serverAddress);
            } else {
                // VALIDAZIONE INTRA-PROCESS/INTRANET
                return ValidateFromClient(senderIdInfo, xmlIn);
            }
        }

        /// <summary>
        /// Precondition: senderIdInfo must be non-null. It is copied before the try block, so a
        /// null throws out of Validate instead of becoming a ComunicationException.
        /// </summary>
        private OnLineResponse ValidateFromClient(SenderIdInfo senderIdInfo, string xmlIn) {
            OnLineResponse rv = new OnLineResponse();
            // formo le informazioni dello chiamata (nella forma comune a client e server)
            Solradex.WcfLSLib.SenderInfo senderInfo = CreateSenderInfo2(senderIdInfo);
            try {
                // costruisco il validatore on-line
                OnLineLicenceValidator validator = new OnLineLicenceValidator();
                // eseguo la validazione
                Solradex.WcfLSLib.ValidationResult validationResult = validator.Validate(senderInfo, xmlIn);
                // formalizzo i risultati della verifica
                rv.TermSignStatus = (SignatureStatus)Enum.Parse(typeof(SignatureStatus), ((int)validationResult.TermSignatureStatus).ToString());
                // The status line above converts by integer value. For example, library status 2
                // becomes the string "2" and parses to the SignatureStatus member with value 2.
                // The two enums must keep matching numeric values.
                rv.TermSignDescription = validationResult.TermSignatureDescription;
                rv.CompanyCode = validationResult.CompanyCode;
                rv.xmlError = validationResult.xmlError;
                rv.PortalXmlIn = validationResult.portalXmlIn;
                rv.XmlOut = validationResult.xmlResponse;
            } catch (Exception ex) {
                // Unknow overrides the default status so callers do not misread a failed call.
                // Every field except ComunicationException stays null.
                rv.TermSignStatus = SignatureStatus.Unknow;
                // riempio le informazioni sull'eccezione (se esiste)
                rv.ComunicationException = ExcHelper.FormatFullErrMessages(ex);
            }

            return rv;
        }

        /// <summary>
        /// Field-by-field copy into the library's SenderInfo. This mirrors CreateSenderInfo, so a
        /// new SenderIdInfo field must be added to both.
        /// </summary>
        private static Solradex.WcfLSLib.SenderInfo CreateSenderInfo2(SenderIdInfo senderIdInfo) {
            Solradex.WcfLSLib.SenderInfo senderInfo = new Solradex.WcfLSLib.SenderInfo();
            senderInfo.ProductId = senderIdInfo.ProductId;
            senderInfo.ProductPwd = senderIdInfo.ProductPwd;
            senderInfo.AppInstanceUId = senderIdInfo.AppInstanceUId;
            senderInfo.AppCurrentUserName = senderIdInfo.AppCurrentUserName;
            senderInfo.CustomerName = senderIdInfo.CustomerName;
            senderInfo.CustomerVatCode = senderIdInfo.CustomerVatCode;
            return senderInfo;
        }
        /// <summary>
        /// The endpoint and binding are built before the try block. A serverAddress that makes an
        /// invalid URI throws out of Validate.
        /// </summary>
        private OnLineResponse ValidateByAppServer(SenderIdInfo senderIdInfo, string xmlIn, string serverAddress) {
            TSLicenceServiceClient client = null;
            Solradex.WcfLC.TSServiceRef.ValidationResult valRes = null;
            OnLineResponse rv = new OnLineResponse();
            // formo le informazioni dell'endpoint
            EndpointAddress endpointAddress = HttpUtility.CreateHttpEndpoint(serverAddress);
            // formo le informazioni sul 'formato' da tasmettere via http
            Binding httpBinding = HttpUtility.CreateHttpBinding();
            // valorizzo le informazioni sul chiamante da tasmettere via http
            Solradex.WcfLC.TSServiceRef.SenderInfo senderInfo = CreateSenderInfo(senderIdInfo);
            // The client is closed in finally whether the call succeeded or failed. It stays null
            // if construction itself threw.
            try {
                // avvio la comunicazione
                client = new TSLicenceServiceClient(httpBinding, endpointAddress);
                // chiamo il metodo di validazione
                valRes = client.ValidateLicence(senderInfo, xmlIn);
                // Same numeric enum mapping as the in-process path, here from the service-proxy
                // type.
                rv.TermSignStatus = (SignatureStatus)Enum.Parse(typeof(SignatureStatus), ((int)valRes.TermSignatureStatus).ToString());
                rv.TermSignDescription = valRes.TermSignatureDescription;
                rv.CompanyCode = valRes.CompanyCode;
                rv.xmlError = valRes.xmlError;
                rv.PortalXmlIn = valRes.portalXmlIn;
                rv.XmlOut = valRes.xmlResponse;
            } catch (Exception ex) {
                // Only ex.Message is stored here, whereas the in-process path stores
                // ExcHelper.FormatFullErrMessages(ex).
                rv.TermSignStatus = SignatureStatus.Unknow;
                // riempio le informazioni sull'eccezione (se esiste)
                rv.ComunicationException = ex.Message;
            } finally {
                // chiudo la comunicazione
                if (client != null) { client.Close(); }
            }
            
            return rv;
        }

        /// <summary>
        /// Copies the six caller fields into the service-proxy SenderInfo that is sent over HTTP.
        /// </summary>
        private static Solradex.WcfLC.TSServiceRef.SenderInfo CreateSenderInfo(SenderIdInfo senderIdInfo) {
            Solradex.WcfLC.TSServiceRef.SenderInfo senderInfo = new Solradex.WcfLC.TSServiceRef.SenderInfo();
            senderInfo.ProductId = senderIdInfo.ProductId;
            senderInfo.ProductPwd = senderIdInfo.ProductPwd;
            senderInfo.AppInstanceUId = senderIdInfo.AppInstanceUId;
            senderInfo.AppCurrentUserName = senderIdInfo.AppCurrentUserName;
            senderInfo.CustomerName = senderIdInfo.CustomerName;
            senderInfo.CustomerVatCode = senderIdInfo.CustomerVatCode;
            return senderInfo;
        }

    }
}
