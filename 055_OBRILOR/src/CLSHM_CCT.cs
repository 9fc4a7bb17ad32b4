/*
 * Loads connection and signing parameters from SQL Server and uses them to reach remote WCF
 * services for authentication, file transfer and the ServizioCS client, all exposed to COM
 * clients. Setting ConnectionStringNET creates the SqlConnection and at once runs CaricaParametri,
 * which fills Url, HttpsMode, credentials, proxy settings and the producer record. The service
 * properties build their clients lazily from Url and HttpsMode, so the connection string must be
 * set before any service is touched. Login then authenticates with the loaded credentials and
 * reports failures through ErroreCCT and the logger.
 */
using System;
using System.Data.Common;
using System.Text;
using System.Windows.Forms;
using System.Runtime.InteropServices;
using System.Security.Cryptography.X509Certificates;
using Microsoft.Win32;
using System.Data.SqlClient;
using System.Data;
using System.Xml.Serialization;
using System.ServiceModel.Channels;
using System.ServiceModel;
using System.ServiceModel.Description;
using System.ServiceModel.Security;
using OBRILOR.UserAuthentication;
using OBRILOR.Utility;
using OBRILOR.FileTransfer;
using NLog;

namespace OBRILOR
{
    [ProgId("FWBO_CCT.CLSHM_CCT")]
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces(typeof(ICLSHM_CCT_Events))]
    [ComDefaultInterface(typeof(ICLSHM_CCT))]
    [ComVisible(true)]
    [Guid("67b02ce8-8ba4-4aab-ae71-98d3aac360c9")]
    public partial class CLSHM_CCT : ICLSHM_CCT
    {
        #region variables

        private string CompanyCode { get; set; }

        /// <summary>
        /// Filled by CaricaParametri only when ProduttoreId is not -1; otherwise it stays null.
        /// </summary>
        private SoggettoDC produttore;

        /// <summary>
        /// Replaced with a new SqlConnection each time ConnectionStringNET is assigned.
        /// </summary>
        private SqlConnection Gcon_Connect;
        private string PConnectionStringNET;

        #endregion variables

        #region events

        /// <summary>
        /// The ComSourceInterfaces attribute lets COM clients subscribe to these events; each
        /// delegate defines the signature of the event declared after it.
        /// </summary>
        public delegate void GetDocumentoArchiviatoHandler(int pDocId);

        public event GetDocumentoArchiviatoHandler GetDocumentoArchiviato;

        public delegate void PubblicazioneTerminataHandler();

        public event PubblicazioneTerminataHandler PubblicazioneTerminata;

        public delegate void ChangeFormCaptionHandler(string pForm, string pCaption);

        public event ChangeFormCaptionHandler ChangeFormCaption;

        public delegate void ImportazioneEseguitaHandler(int ADocId);

        public event ImportazioneEseguitaHandler ImportazioneEseguita;

        public delegate void BeforePubblicaHandler(int ADocID);

        public event BeforePubblicaHandler BeforePubblica;

        public delegate void FirmaHandler(int pDocid);

        public event FirmaHandler Firma;

        #endregion events

        #region servizi

        /// <summary>
        /// Built on first access from Url and HttpsMode, so parameters must already be loaded; with
        /// HttpsMode the endpoint ends in "/UserAuthentication.svc/https/binary", otherwise
        /// "/http/binary".
        /// </summary>
        private UserAuthenticationClient UserAuthentication
        {
            get
            {
                if (pUserAuthentication == null)
                {
                    pUserAuthentication = new UserAuthenticationClient(new CustomHTTPBinding(HttpsMode), new EndpointAddress((Url + "/knos/wcf/CS/UserAuthentication.svc/http" + (HttpsMode ? "s" : "") + "/binary")));
                    // Opening a scope on the client channel makes its context current, so the
                    // Italian "Language" header added next goes out with that context's messages;
                    // this runs only when the client is created.
                    OperationContextScope MyComponentDllScope = new OperationContextScope(pUserAuthentication.InnerChannel);
                    MessageHeader LanguageHeader = MessageHeader.CreateHeader("Language", "KnosCSServices", "it");
                    OperationContext.Current.OutgoingMessageHeaders.Add(LanguageHeader);
                }
                return pUserAuthentication;
            }
            set { pUserAuthentication = value; }
        }

        /// <summary>
        /// Same lazy pattern as UserAuthentication, targeting FileTransfer.svc with the same
        /// Language header.
        /// </summary>
        private FileTransferClient FileTransfer
        {
            get
            {
                if (pFileTransfer == null)
                {
                    pFileTransfer = new FileTransferClient(new CustomHTTPBinding(HttpsMode), new EndpointAddress((Url + "/knos/wcf/CS/FileTransfer.svc/http" + (HttpsMode ? "s" : "") + "/binary")));
                    OperationContextScope MyComponentDllScope = new OperationContextScope(pFileTransfer.InnerChannel);
                    MessageHeader LanguageHeader = MessageHeader.CreateHeader("Language", "KnosCSServices", "it");
                    OperationContext.Current.OutgoingMessageHeaders.Add(LanguageHeader);
                }
                return pFileTransfer;
            }
            set { pFileTransfer = value; }
        }

        /// <summary>
        /// Same lazy pattern again, targeting ServizioCS.svc.
        /// </summary>
        private ServizioCS.ServizioCSClient ServizioCS
        {
            get
            {
                if (pServizioCS == null)
                {
                    pServizioCS = new ServizioCS.ServizioCSClient(new CustomHTTPBinding(HttpsMode), new EndpointAddress((Url + "/knos/wcf/CS/ServizioCS.svc/http" + (HttpsMode ? "s" : "") + "/binary")));
                    OperationContextScope MyComponentDllScope = new OperationContextScope(pServizioCS.InnerChannel);
                    MessageHeader LanguageHeader = MessageHeader.CreateHeader("Language", "KnosCSServices", "it");
                    OperationContext.Current.OutgoingMessageHeaders.Add(LanguageHeader);
                }
                return pServizioCS;
            }
            set { pServizioCS = value; }
        }

        #endregion servizi
        
        #region properties

        /// <summary>
        /// Fixed at 3, the same archive type that CaricaParametri filters on with HM30_TIPOARCH =
        /// 3.
        /// </summary>
        public int AppIdTipo
        {
            get { return 3; }
        }

        public string ConnectionStringNET
        {
            get { return PConnectionStringNET; }
            // The connection must be created before CaricaParametri runs because that method
            // queries through Gcon_Connect; Initialized takes its return value, overriding the
            // true it sets internally.
            set
            {
                PConnectionStringNET = value;
                Gcon_Connect = new SqlConnection(PConnectionStringNET);
                Initialized = CaricaParametri();
            }
        }

        public string DefaultPath { get; set; }

        #endregion properties

        #region methods

        /// <summary>
        /// Returns false when no active parameter row of type 3 exists, or when a producer code is
        /// set but has no matching CG16 row; otherwise returns true.
        /// </summary>
        private bool CaricaParametri()
        {
            string vSQL = "SELECT HM30_URL, HM30_USRKNOS, HM30_PWDKNOS, HM30_INDPROXY, HM30_PROXYHTTP, " +
                          "  HM30_PROXYPORT, HM30_PROXYUSER, HM30_PROXYPWD, HM30_DEFAULTDIR, HM30_PRODUTTORE_CG16, HM30_INDTIPOFIRMA " +
                          "FROM HM30_PARGEN " +
                          " WHERE HM30_TIPOARCH = 3 AND HM30_ATTIVO = 1";
            OpenConnection();

            using (SqlCommand vCom = new SqlCommand(vSQL, Gcon_Connect))
            using (SqlDataReader vReader = vCom.ExecuteReader())
            {
                // Only the first active row is read; any further rows are ignored.
                if (!vReader.Read())
                    return false;

                SolraDex.Alyante.Security.PasswordStorage pass = new SolraDex.Alyante.Security.PasswordStorage();
                //carico i parametri
                Url                = vReader.GetString(0);
                HttpsMode          = Url.ToLower().IndexOf("https://") > -1;
                UserName           = vReader.GetString(1);
                // The stored password is trimmed before XORDecrypt, so trailing padding from the
                // column does not enter the decoding.
                Password           = pass.XORDecrypt(vReader.GetString(2).Trim());
                ProxyInd           = (vReader.IsDBNull(3) ? (byte)0 : vReader.GetByte(3));
                ProxyHttp          = (vReader.IsDBNull(4) ? "" : vReader.GetString(4));
                ProxyPort          = (vReader.IsDBNull(5) ? "" : vReader.GetString(5));
                ProxyUser          = (vReader.IsDBNull(6) ? "" : vReader.GetString(6));
                ProxyPass          = (vReader.IsDBNull(7) ? "" : vReader.GetString(7));
                DefaultPath        = (vReader.IsDBNull(8) ? "" : vReader.GetString(8));
                // -1 marks "no producer" and makes the second query below be skipped.
                ProduttoreId       = (vReader.IsDBNull(9) ? -1 : vReader.GetInt32(9));
                TipoFirma          = (vReader.IsDBNull(10) ? (byte)0 : vReader.GetByte(10));

                Initialized = true;
            }

            // The producer code is interpolated directly into the SQL; it comes from an int
            // column, so only digits and a sign can appear.
            if (ProduttoreId != -1)
            {
                vSQL = string.Format($@"SELECT CG07_CODISO, CG16_RAGSOANAG, CG16_CODFISCALE, CG16_PARTIVA FROM CG16_ANAGGEN
                            INNER JOIN CG07_TABSTATIEST ON CG16_CODICE_CG07 = CG07_CODICE
                            WHERE CG16_CODICE = {ProduttoreId}");
                using (SqlCommand vCom = new SqlCommand(vSQL, Gcon_Connect))
                using (SqlDataReader vReader = vCom.ExecuteReader())
                {
                    if (!vReader.Read())
                        return false;

                    produttore = new SoggettoDC();
                    produttore.CodiceFiscale = vReader.IsDBNull(2) ? "" : vReader.GetString(2);
                    produttore.Denominazione = vReader.IsDBNull(1) ? "" : vReader.GetString(1);
                    // Missing ISO country code defaults to "IT".
                    produttore.IdPaese = vReader.IsDBNull(0) ? "IT" : vReader.GetString(0);
                    produttore.PartitaIVA = vReader.IsDBNull(3) ? "" : vReader.GetString(3);
                }
            }

            CloseConnection();

            return true;
        }

        /// <summary>
        /// Returns true only when the service answers with an identity carrying a SecurityToken;
        /// any exception, including one from building the service client, yields false.
        /// </summary>
        public bool Login()
        {
            bool vRes = false;

            // fai login al sistema
            try
            {
                UserIdentity = UserAuthentication.BasicAuthentication(

                    new BasicAuthenticationInputDC()
                    {
                        UserName = UserName,
                        Password = Password
                    }).UserIdentity;
                // UserIdentity keeps the returned identity even when its token is null, so callers
                // should trust the return value rather than UserIdentity.
                vRes = UserIdentity.SecurityToken != null;
                // Throwing here routes a null token through the same catch path as a service
                // error, giving one error message for both.
                if (!vRes) throw new ArgumentException("Autenticazione fallita");
            }
            catch (Exception e)
            {
                ErroreCCT($@"Errore autenticazione: i parametri utilizzati non sono corretti", 1);
                _logger.Error($@"Login - Error: { e.Message }");
                return vRes;
            }

            return vRes;
        }

        #endregion methods
    }
}
