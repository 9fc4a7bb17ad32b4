/*
 * Holds the caller identity passed to OnLineValidator.Validate as six strings: product id and
 * password, application instance id, current user name, customer name and VAT code. Each explicit
 * ISenderIdInfo member forwards to a public auto-property, so COM and .NET callers share the same
 * values. There is no constructor, so every field is null until set, and the class checks nothing.
 * OnLineValidator copies all six fields, unchanged, into either the library SenderInfo or the
 * service-proxy SenderInfo. Any new field must therefore be added to both copy methods.
 */
using System;
using System.Runtime.InteropServices;

namespace Solradex.WcfLClient {
    [ComVisible(true)]
    [ProgId("Solradex.WcfLC.SenderIdInfo")]
    [ClassInterface(ClassInterfaceType.None)]
    [ComDefaultInterface(typeof(ISenderIdInfo))]
    [Guid("6D50C761-C087-4993-B57D-354F61EF21AE")]
    // 'Spedisce' le informazioni di accesso all'applicazione
    public class SenderIdInfo : ISenderIdInfo {
        string ISenderIdInfo.ProductId {
            get {
                return ProductId;
            }
            set {
                ProductId  = value;
            }
        }

        /// <summary>
        /// The password is stored and forwarded as a plain string; this class does not transform
        /// it.
        /// </summary>
        string ISenderIdInfo.ProductPwd {
            get {
                return ProductPwd;
            }
            set {
                ProductPwd = value;
            }
        }

        string ISenderIdInfo.AppInstanceUId {
            get {
                return AppInstanceUId;
            }
            set {
                AppInstanceUId = value;
            }
        }

        string ISenderIdInfo.AppCurrentUserName {
            get {
                return AppCurrentUserName;
            }
            set {
                AppCurrentUserName = value;
            }
        }

        string ISenderIdInfo.CustomerName {
            get {
                return CustomerName;
            }
            set {
                CustomerName = value;
            }
        }

        string ISenderIdInfo.CustomerVatCode {
            get {
                return CustomerVatCode;
            }
            set {
                CustomerVatCode = value;
            }
        }

#region Campi
        // ProductId: riservato
        public string ProductId { get; set; }
        // ProductPwd: riservato
        public string ProductPwd { get; set; }
        // AppInstanceUId: Univoco, identifica istanza dell'applicazione che invoca il WS
        public string AppInstanceUId { get; set; }
        // AppCurrentUserName: nome dell'utente che sta accedendo
        public string AppCurrentUserName { get; set; }
        // CustomerName: nome dell'azienda assegnatario della licenza
        public string CustomerName {get;set;}
        // CustomerVatCode: Partita IVA dell'azienda assegnatario della licenza
        public string CustomerVatCode { get; set; }
#endregion

    }
}
