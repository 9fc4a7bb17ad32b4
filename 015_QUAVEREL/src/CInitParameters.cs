/*
 * Carries every setting QUAVEREL needs; a COM caller fills it in and hands it to Inizializza or
 * InizializzaAsync. QUAVEREL keeps the reference and reads endpoints, header values and flags from
 * it on each request. Property changes made later therefore apply to later calls, while the
 * credentials matter only at login.
 */
using System.Runtime.InteropServices;

namespace QUAVEREL
{
    /// <summary>
    /// Parametri per inizializzazione componente COM.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    // Show in regasm
    [ComVisible(true)]
    public class CInitParameters : ICinitParameters
    {

        #region Members

        /// <summary>
        /// Base address for the two-step nonce and token login; both login requests are sent
        /// through this client.
        /// </summary>
        private string endPointAuth;
        /// <summary>
        /// Base address that GetAlbenixID queries with /v3/items.
        /// </summary>
        private string endPointCompanyRegistry;
        /// <summary>
        /// Base address that GetXML uses for /v2/invoices/{hubId}/download.
        /// </summary>
        private string endPointRead;
        /// <summary>
        /// Sent as the login field in both login requests, and lowercased into the password hash.
        /// </summary>
        private string userName;
        /// <summary>
        /// Not sent as it is: it is lowercased, appended to the lowercased user name and hashed,
        /// and that hash is then combined with the server nonce.
        /// </summary>
        private string password;
        private string xAppName;
        private string xAppVersion;
        /// <summary>
        /// Sent as X-Correlation-ID by the login, company-registry and invoice-read calls, but not
        /// to the conversion endpoint.
        /// </summary>
        private string xCorrelationID;
        private string userAgent;
        /// <summary>
        /// Base address for the fpr2html conversion used by GetHTML and GetPDF, which send no
        /// bearer token.
        /// </summary>
        private string endPointVediFattura;
        /// <summary>
        /// When true, GetAlbenixID and GetXML write request and response files next to the
        /// assembly, overwriting them on each call.
        /// </summary>
        private bool saveServiceRequests;
        /// <summary>
        /// true sends mode COMPLETA to the conversion service; false sends SEMPLIFICATA.
        /// </summary>
        private bool modoConversione;
        #endregion

        #region Properties
        public bool ModoConversione
        {
            get
            {
                return modoConversione;
            }
            set
            {
                modoConversione = value;
            }
        }
        public bool SaveServiceRequests
        {
            get
            {
                return saveServiceRequests;
            }
            set
            {
                saveServiceRequests = value;
            }
        }
        public string EndPointCompanyRegistry
        {
            get
            {
                return endPointCompanyRegistry;
            }
            set
            {
                endPointCompanyRegistry = value;
            }
        }
        public string EndPointVediFattura
        {
            get
            {
                return endPointVediFattura;
            }
            set
            {
                endPointVediFattura = value;
            }
        }
        public string UserAgent
        {
            get
            {
                return userAgent;
            }
            set
            {
                userAgent = value;
            }
        }
        public string XCorrelationID
        {
            get
            {
                return xCorrelationID;
            }
            set
            {
                xCorrelationID = value;
            }
        }
        public string XAppVersion
        {
            get
            {
                return xAppVersion;
            }
            set
            {
                xAppVersion = value;
            }
        }
        public string XAppName
        {
            get
            {
                return xAppName;
            }
            set
            {
                xAppName = value;
            }
        }
        public string Password
        {
            get
            {
                return password;
            }
            set
            {
                password = value;
            }
        }
        public string UserName
        {
            get
            {
                return userName;
            }
            set
            {
                userName = value;
            }
        }
        public string EndPointAuth
        {
            get
            {
                return endPointAuth;
            }
            set
            {
                endPointAuth = value;
            }
        }
        public string EndPointRead
        {
            get
            {
                return endPointRead;
            }
            set
            {
                endPointRead = value;
            }
        }
        #endregion
    }
}
