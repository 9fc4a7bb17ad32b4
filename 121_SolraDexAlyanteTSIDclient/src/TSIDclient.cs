/*
 * Wraps the tsidclnt calls in a COM-creatable class registered under a ProgId. The constructor
 * picks the stage or production secrets and app code, and the authentication, user-data and
 * consent calls pass them on. Before CheckService, OnlineAuth, error-message, user-data and
 * consent calls, GetProxyConfig reads ProxyConfig.xml beside the assembly. It pushes the proxy
 * URL, type, credentials and auth mask into tsidclnt through the public SetProxy methods, and for
 * HTTP proxies it also sets the process-wide WebRequest.DefaultWebProxy. VerifyStatus and
 * SendMessage share one lazily built SendMessages object, which keeps the first connection string
 * it is given.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Text;
using System.Xml;
using System.ServiceModel;
using System.Data.SqlClient;
using System.Xml.Serialization;

using SolraDex.Alyante.Security;

using SolraDex.Alyante.TSIDclient;

namespace SolraDex.Alyante.TSIDclient
{
    /// <summary>
    /// ClassInterfaceType.None means COM sees only ITSIDClient on this class. The nested public
    /// enums are the types that interface uses.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    [ProgId("Solradex.Alyante.TSIDclient")]
    [Guid("ebe50621-ec3c-4569-ad0a-8d5733fa6cdd")]
    [ComVisible(true)]
    public class TSIDclient : ITSIDClient
    {
        #region "Variabili di classe"

        /// <summary>
        /// The constructor copies one of these sets into the instance fields below; no other code
        /// reads the constants.
        /// </summary>
        private const string STAGE_ISP_AES_PASSWORD = "<STAGE_AES_PASSWORD>";
        private const string STAGE_ISP_AES_IV = "<STAGE_AES_IV>";
        private const string STAGE_ISP_APP_CODE = "<APP_CODE>";
        private const string PRODUZIONE_ISP_AES_PASSWORD = "<PRODUCTION_AES_PASSWORD>";
        private const string PRODUZIONE_ISP_AES_IV = "<PRODUCTION_AES_IV>";
        private const string PRODUZIONE_ISP_APP_CODE = "<APP_CODE>";

        private const string STAGE_productPwd = "<STAGE_PRODUCT_PASSWORD>";
        private const string PRODUZIONE_productPwd = "<PRODUCTION_PRODUCT_PASSWORD>";

        /// <summary>
        /// Stays at its default value 0 (PRODUZIONE) unless the constructor is asked for stage.
        /// </summary>
        private enmTSTipoServer TipoServer;

        /// <summary>
        /// Set per environment by the constructor. ISP_APP_CODE goes with every authentication,
        /// user-data and consent call, while OnlineAuth sends both AES values and UpdateConsents
        /// sends only the password.
        /// </summary>
        string ISP_AES_PASSWORD;
        string ISP_AES_IV;
        string ISP_APP_CODE;

        string SENDMESSAGE_PRODUCTPWD;

        /// <summary>
        /// Created on the first VerifyStatus or SendMessage call and reused afterwards, so it keeps
        /// the connection string from that first call.
        /// </summary>
        SendMessages _sendmessages;

        /// <summary>
        /// Casts to and from tsidclnt results keep the number, not the name, so each value here
        /// must mean what the native side means by it. Values 1 to 92 follow libcurl's CURLcode
        /// names, 101 and up are _TSID_STDC_OFFSET plus a C errno number (TSID_ENOENT is 100 + 2 =
        /// 102), and -1 and 200 and up are the remaining codes.
        /// </summary>
        [ComVisible(true)]
        public enum RESULT
        {
            TSID_OK = 0,
            TSID_UNSUPPORTED_PROTOCOL = 1,
            TSID_FAILED_INIT = 2,
            TSID_URL_MALFORMAT = 3,
            TSID_NOT_BUILT_IN = 4,
            TSID_COULDNT_RESOLVE_PROXY = 5,
            TSID_COULDNT_RESOLVE_HOST = 6,
            TSID_COULDNT_CONNECT = 7,
            TSID_WEIRD_SERVER_REPLY = 8,
            TSID_REMOTE_ACCESS_DENIED = 9,
            TSID_FTP_ACCEPT_FAILED = 10,
            TSID_FTP_WEIRD_PASS_REPLY = 11,
            TSID_FTP_ACCEPT_TIMEOUT = 12,
            TSID_FTP_WEIRD_PASV_REPLY = 13,
            TSID_FTP_WEIRD_227_FORMAT = 14,
            TSID_FTP_CANT_GET_HOST = 15,
            TSID_HTTP2 = 16,
            TSID_FTP_COULDNT_SET_TYPE = 17,
            TSID_PARTIAL_FILE = 18,
            TSID_FTP_COULDNT_RETR_FILE = 19,
            TSID_OBSOLETE20 = 20,
            TSID_QUOTE_ERROR = 21,
            TSID_HTTP_RETURNED_ERROR = 22,
            TSID_WRITE_ERROR = 23,
            TSID_OBSOLETE24 = 24,
            TSID_UPLOAD_FAILED = 25,
            TSID_READ_ERROR = 26,
            TSID_OUT_OF_MEMORY = 27,
            TSID_OPERATION_TIMEDOUT = 28,
            TSID_OBSOLETE29 = 29,
            TSID_FTP_PORT_FAILED = 30,
            TSID_FTP_COULDNT_USE_REST = 31,
            TSID_OBSOLETE32 = 32,
            TSID_RANGE_ERROR = 33,
            TSID_HTTP_POST_ERROR = 34,
            TSID_SSL_CONNECT_ERROR = 35,
            TSID_BAD_DOWNLOAD_RESUME = 36,
            TSID_FILE_COULDNT_READ_FILE = 37,
            TSID_LDAP_CANNOT_BIND = 38,
            TSID_LDAP_SEARCH_FAILED = 39,
            TSID_OBSOLETE40 = 40,
            TSID_FUNCTION_NOT_FOUND = 41,
            TSID_ABORTED_BY_CALLBACK = 42,
            TSID_BAD_FUNCTION_ARGUMENT = 43,
            TSID_OBSOLETE44 = 44,
            TSID_INTERFACE_FAILED = 45,
            TSID_OBSOLETE46 = 46,
            TSID_TOO_MANY_REDIRECTS = 47,
            TSID_UNKNOWN_OPTION = 48,
            TSID_TELNET_OPTION_SYNTAX = 49,
            TSID_OBSOLETE50 = 50,
            TSID_PEER_FAILED_VERIFICATION = 51,
            TSID_GOT_NOTHING = 52,
            TSID_SSL_ENGINE_NOTFOUND = 53,
            TSID_SSL_ENGINE_SETFAILED = 54,
            TSID_SEND_ERROR = 55,
            TSID_RECV_ERROR = 56,
            TSID_OBSOLETE57 = 57,
            TSID_SSL_CERTPROBLEM = 58,
            TSID_SSL_CIPHER = 59,
            TSID_SSL_CACERT = 60,
            TSID_BAD_CONTENT_ENCODING = 61,
            TSID_LDAP_INVALID_URL = 62,
            TSID_FILESIZE_EXCEEDED = 63,
            TSID_USE_SSL_FAILED = 64,
            TSID_SEND_FAIL_REWIND = 65,
            TSID_SSL_ENGINE_INITFAILED = 66,
            TSID_LOGIN_DENIED = 67,
            TSID_TFTP_NOTFOUND = 68,
            TSID_TFTP_PERM = 69,
            TSID_REMOTE_DISK_FULL = 70,
            TSID_TFTP_ILLEGAL = 71,
            TSID_TFTP_UNKNOWNID = 72,
            TSID_REMOTE_FILE_EXISTS = 73,
            TSID_TFTP_NOSUCHUSER = 74,
            TSID_CONV_FAILED = 75,
            TSID_CONV_REQD = 76,
            TSID_SSL_CACERT_BADFILE = 77,
            TSID_REMOTE_FILE_NOT_FOUND = 78,
            TSID_SSH = 79,
            TSID_SSL_SHUTDOWN_FAILED = 80,
            TSID_AGAIN = 81,
            TSID_SSL_CRL_BADFILE = 82,
            TSID_SSL_ISSUER_ERROR = 83,
            TSID_FTP_PRET_FAILED = 84,
            TSID_RTSP_CSEQ_ERROR = 85,
            TSID_RTSP_SESSION_ERROR = 86,
            TSID_FTP_BAD_FILE_LIST = 87,
            TSID_CHUNK_FAILED = 88,
            TSID_NO_CONNECTION_AVAILABLE = 89,
            TSID_SSL_PINNEDPUBKEYNOTMATCH = 90,
            TSID_SSL_INVALIDCERTSTATUS = 91,
            TSID_HTTP2_STREAM = 92,
            _TSID_STDC_OFFSET = 100,
            TSID_EPERM = (_TSID_STDC_OFFSET + 1),
            TSID_ENOENT = (_TSID_STDC_OFFSET + 2),
            TSID_ESRCH = (_TSID_STDC_OFFSET + 3),
            TSID_EINTR = (_TSID_STDC_OFFSET + 4),
            TSID_EIO = (_TSID_STDC_OFFSET + 5),
            TSID_ENXIO = (_TSID_STDC_OFFSET + 6),
            TSID_E2BIG = (_TSID_STDC_OFFSET + 7),
            TSID_ENOEXEC = (_TSID_STDC_OFFSET + 8),
            TSID_EBADF = (_TSID_STDC_OFFSET + 9),
            TSID_ECHILD = (_TSID_STDC_OFFSET + 10),
            TSID_EAGAIN = (_TSID_STDC_OFFSET + 11),
            TSID_ENOMEM = (_TSID_STDC_OFFSET + 12),
            TSID_EACCES = (_TSID_STDC_OFFSET + 13),
            TSID_EFAULT = (_TSID_STDC_OFFSET + 14),
            TSID_EBUSY = (_TSID_STDC_OFFSET + 16),
            TSID_EEXIST = (_TSID_STDC_OFFSET + 17),
            TSID_EXDEV = (_TSID_STDC_OFFSET + 18),
            TSID_ENODEV = (_TSID_STDC_OFFSET + 19),
            TSID_ENOTDIR = (_TSID_STDC_OFFSET + 20),
            TSID_EISDIR = (_TSID_STDC_OFFSET + 21),
            TSID_EINVAL = (_TSID_STDC_OFFSET + 22),
            TSID_ENFILE = (_TSID_STDC_OFFSET + 23),
            TSID_EMFILE = (_TSID_STDC_OFFSET + 24),
            TSID_ENOTTY = (_TSID_STDC_OFFSET + 25),
            TSID_EFBIG = (_TSID_STDC_OFFSET + 27),
            TSID_ENOSPC = (_TSID_STDC_OFFSET + 28),
            TSID_ESPIPE = (_TSID_STDC_OFFSET + 29),
            TSID_EROFS = (_TSID_STDC_OFFSET + 30),
            TSID_EMLINK = (_TSID_STDC_OFFSET + 31),
            TSID_EPIPE = (_TSID_STDC_OFFSET + 32),
            TSID_EDOM = (_TSID_STDC_OFFSET + 33),
            TSID_ERANGE = (_TSID_STDC_OFFSET + 34),
            TSID_EDEADLK = (_TSID_STDC_OFFSET + 36),
            /// <summary>
            /// Has the same value, 136, as TSID_EDEADLK, so Enum.ToString on 136 may give either
            /// name.
            /// </summary>
            TSID_EDEADLOCK = (_TSID_STDC_OFFSET + 36),
            TSID_ENAMETOOLONG = (_TSID_STDC_OFFSET + 38),
            TSID_ENOLCK = (_TSID_STDC_OFFSET + 39),
            TSID_ENOSYS = (_TSID_STDC_OFFSET + 40),
            TSID_ENOTEMPTY = (_TSID_STDC_OFFSET + 41),
            TSID_EILSEQ = (_TSID_STDC_OFFSET + 42),
            TSID_STRUNCATE = (_TSID_STDC_OFFSET + 80),
            TSID_EXCEPTION = -1,
            TSID_ACCESS_DENIED = 200,
            TSID_LOGIN_FAILED = 201,
            TSID_USER_NOT_ENABLED = 202,
            TSID_PASSWORD_EXPIRED = 203,
            TSID_MAXIMUM_LOGIN_ATTEMPTS = 209,
            TSID_INVALID_TOKEN = 217,
            TSID_NOT_AUTHORIZED = 221,
            TSID_APP_NOT_EXISTS = 321,
            TSID_VALIDATION_FAILED = 500,
            TSID_INVALID_PASSWORD = 502,
            TSID_INVALID_LOGIN = 506,
            TSID_REQUIRED_DATA = 520,
            TSID_INVALID_EMAIL = 901,
            TSID_REQUEST_EXPIRED = 905,
            TSID_EMPTY_APPCODE = 915,
            TSID_EMPTY_REQUESTDATE = 916,
            TSID_EMPTY_MAC = 917,
            TSID_ERR_TIMED_OUT = 1000
        }

        /// <summary>
        /// Each value is used as a key into GetUserDataParametri, which maps keys 0 to 18; a number
        /// added here needs a matching entry there.
        /// </summary>
        [ComVisible(true)]
        public enum UserDataParam
        {
            DATA_USER_CODE = 0,
            DATA_USERNAME = 1,
            DATA_EMAIL = 2,
            DATA_NAME = 3,
            DATA_SURNAME = 4,
            DATA_LANGUAGE = 5,
            DATA_IS_EMAIL_VERIFIED = 6,
            DATA_IS_VALID = 7,
            DATA_ENABLED = 8,
            DATA_TOKEN = 9,
            DATA_SESSION_TOKEN = 10,
            DATA_CREATION_DATE = 11,
            DATA_EXPIRED_DATE = 12,
            DATA_LAST_LOGIN = 13,
            DATA_LAST_UPDATE = 14,
            DATA_LAST_CHANGE_PASSWORD = 15,
            DATA_SESSION_TOKEN_EXPIRATION_DATE = 16,
            DATA_REFRESH_TOKEN = 17,
            DATA_REQUIRED_CONSENTS = 18
        }

        [ComVisible(true)]
        public enum enm_MsgType
        {
            Action_Marketing = 10,
            Help_desk = 20,
            Info_request = 30,
            Incident = 40,
            Usage_stats = 50,
        }

        /// <summary>
        /// Cast by number into SendMessages' own priority enum, so 0 to 2 must line up with it.
        /// </summary>
        [ComVisible(true)]
        public enum enm_MsgPriority
        {
            High = 0,
            Medium = 1,
            Low = 2,
        }

        /// <summary>
        /// These are plain sequential numbers, not bit flags. SetProxyAuth converts them through
        /// GetCurlAuth before anything reaches tsidclnt.
        /// </summary>
        [ComVisible(true)]
        public enum tsCurlAuth
        {
            CURLAUTH_NONE = 0,
            CURLAUTH_BASIC = 1,
            CURLAUTH_DIGEST = 2,
            CURLAUTH_NEGOTIATE = 3,
            CURLAUTH_GSSNEGOTIATE = 4,
            CURLAUTH_GSSAPI = 5,
            CURLAUTH_NTLM = 6,
            CURLAUTH_DIGEST_IE = 7,
            CURLAUTH_NTLM_WB = 8,
            CURLAUTH_ONLY = 9,
            CURLAUTH_ANY = 10,
            CURLAUTH_ANYSAFE = 11
        }

        /// <summary>
        /// SetProxyType passes these to tsidclnt as their int values; there is no value 3.
        /// </summary>
        [ComVisible(true)]
        public enum curl_proxytype
        {
            CURLPROXY_HTTP = 0,
            CURLPROXY_HTTP_1_0 = 1,
            CURLPROXY_HTTPS = 2,
            CURLPROXY_SOCKS4 = 4,
            CURLPROXY_SOCKS5 = 5,
            CURLPROXY_SOCKS4A = 6,
            CURLPROXY_SOCKS5_HOSTNAME = 7
        }

        /// <summary>
        /// PRODUZIONE is 0, so an untouched TipoServer means production.
        /// </summary>
        private enum enmTSTipoServer
        {
            STAGE = -1,
            PRODUZIONE = 0,
        }

        #endregion

        #region  SubNew - New

        /// <summary>
        /// Parameterless constructor for COM activation; it always ends up with production
        /// settings.
        /// </summary>
        public TSIDclient()
            : this(false) { }

        /// <summary>
        /// With SetStage true, it sets TipoServer and the Env.Instance sign-service type to stage,
        /// then the switch calls SetServerToStage and loads the stage secrets. SetServerToStage's
        /// result is not checked, so the stage credentials load even if that call fails.
        /// </summary>
        public TSIDclient(bool SetStage)
        {
            if (SetStage)
            {
                TipoServer = enmTSTipoServer.STAGE;
                Env.Instance.Configuration.SignServiceType = LicenceSignValidationType.InternalOnStage;
            }

            switch (TipoServer)
            {
                case enmTSTipoServer.STAGE:
                    SetServerToStage();
                    ISP_AES_PASSWORD = STAGE_ISP_AES_PASSWORD;
                    ISP_AES_IV = STAGE_ISP_AES_IV;
                    ISP_APP_CODE = STAGE_ISP_APP_CODE;
                    SENDMESSAGE_PRODUCTPWD = STAGE_productPwd;
                    break;
                case enmTSTipoServer.PRODUZIONE:
                    ISP_AES_PASSWORD = PRODUZIONE_ISP_AES_PASSWORD;
                    ISP_AES_IV = PRODUZIONE_ISP_AES_IV;
                    ISP_APP_CODE = PRODUZIONE_ISP_APP_CODE;
                    SENDMESSAGE_PRODUCTPWD = PRODUZIONE_productPwd;
                    break;
                // Not reached, because TipoServer only ever holds STAGE or its default; it falls
                // back to production.
                default:
                    ISP_AES_PASSWORD = PRODUZIONE_ISP_AES_PASSWORD;
                    ISP_AES_IV = PRODUZIONE_ISP_AES_IV;
                    ISP_APP_CODE = PRODUZIONE_ISP_APP_CODE;
                    SENDMESSAGE_PRODUCTPWD = PRODUZIONE_productPwd;
                    break;
            }
        }

        #endregion

        #region "functions"

        [ComVisible(true)]
        public RESULT CheckService()
        {
            // Loads proxy settings first. Its result is discarded here and in the other callers,
            // so a proxy problem never stops the call itself.
            GetProxyConfig();
            return (RESULT)tsidclnt.CheckService();
        }

        [ComVisible(true)]
        public RESULT OfflineAuth(string user, string password)
        {
            // Does not load proxy settings. Encoding.ASCII turns each non-ASCII character into
            // '?', and the bytes are then read back as UTF-8, so "pàss" is sent as "p?ss"; the
            // same transform applies in OnlineAuth and GetUserData.
            return (RESULT)tsidclnt.OfflineAuth(ISP_APP_CODE, user, Encoding.UTF8.GetString(Encoding.ASCII.GetBytes(password)));
        }

        [ComVisible(true)]
        public RESULT OnlineAuth(string user, string password)
        {

            GetProxyConfig();

            // The only call that hands tsidclnt both AES values along with the app code.
            return (RESULT)tsidclnt.OnlineAuth(ISP_APP_CODE, ISP_AES_PASSWORD, ISP_AES_IV,
                user, Encoding.UTF8.GetString(Encoding.ASCII.GetBytes(password)));
        }

        [ComVisible(true)]
        public int GetErrorMessage(RESULT result, out string buffer)
        {

            GetProxyConfig();

            // tsidclnt is told the buffer holds 1024 characters (its Capacity at construction).
            StringBuilder buf = new StringBuilder(1024);
            // The RESULT is passed by number as tsidclnt.RESULT_INT; the int returned is
            // tsidclnt's own status and is not converted to RESULT.
            int ret = tsidclnt.GetErrorMessage((tsidclnt.RESULT_INT)result, buf, (uint)buf.Capacity);
            buffer = buf.ToString();
            return ret;
        }

        /// <summary>
        /// Maps UserDataParam numbers to the field names sent to tsidclnt. A param outside 0 to 18
        /// throws KeyNotFoundException before tsidclnt is called.
        /// </summary>
        private readonly Dictionary<int, string> GetUserDataParametri = new Dictionary<int, string> {
            {0, "UserCode"},
            {1, "Username"},
            {2, "Email"},
            {3, "Name"},
            {4, "Surname"},
            {5, "Language"},
            {6, "IsEmailVerified"},
            {7, "IsValid"},
            {8, "Enabled"},
            {9, "Token"},
            {10,"SessionToken"},
            {11, "CreationDate"},
            {12, "ExpiredDate"},
            {13, "LastLogin"},
            {14, "LastUpdate"},
            {15, "LastChangePassword"},
            {16, "SessionTokenExpirationDate"},
            {17, "RefreshToken"},
            {18, "RequiredConsents"}
        };

        /// <summary>
        /// Turns tsCurlAuth's 0 to 11 into bit flags: BASIC 1, DIGEST 2, the three negotiate/GSS
        /// entries all 4, NTLM 8, DIGEST_IE 16, NTLM_WB 32 and ONLY the top bit 0x80000000. ANY is
        /// every bit except 16 (0xFFFFFFEF), and ANYSAFE is every bit except 1 and 16 (0xFFFFFFEE).
        /// </summary>
        private readonly Dictionary<int, uint> GetCurlAuth = new Dictionary<int, uint>(){
             {0,    0u }
            ,{1,    1u << 0 }
            ,{2,    1u << 1 }
            ,{3,    1u << 2 }
            ,{4,    1u << 2 }
            ,{5,    1u << 2 }
            ,{6,    1u << 3 }
            ,{7,    1u << 4 }
            ,{8,    1u << 5 }
            ,{9,    1u << 31 }
            ,{10,   ~(1u << 4) }
            ,{11,   ~((1u << 0) | (1u << 4)) }
        };

        [ComVisible(true)]
        public RESULT GetUserData(string email, string password, UserDataParam param, out string buffer)
        {

            GetProxyConfig();

            StringBuilder buf = new StringBuilder(1024);
            // The field name comes from the param number; for example, DATA_EMAIL (2) sends
            // "Email".
            String destination = GetUserDataParametri[(int)param].ToString();

            int ret = tsidclnt.GetUserData(ISP_APP_CODE, email, Encoding.UTF8.GetString(Encoding.ASCII.GetBytes(password)), destination, buf, (uint)buf.Capacity);
            buffer = buf.ToString();
            return (RESULT)ret;
        }

        [ComVisible(true)]
        public RESULT GetUserDataByte(string email, string password, UserDataParam param, out byte buffer)
        {

            GetProxyConfig();

            byte buf = 0;
            String destination = GetUserDataParametri[(int)param].ToString();

            // The single-byte buffer is passed by reference, and the size given is
            // Marshal.SizeOf(byte), which is 1.
            int ret = tsidclnt.GetUserData(ISP_APP_CODE, email, Encoding.UTF8.GetString(Encoding.ASCII.GetBytes(password)), destination, out buf, (uint)Marshal.SizeOf(typeof(byte)));
            buffer = buf;
            return (RESULT)ret;
        }

        [ComVisible(true)]
        public VerifyStatusOutcome VerifyStatus(string email, string usercode, string sessiontoken, string ConnectionString)
        {
            // Only a call that creates the object applies ConnectionString; later calls to either
            // method ignore their argument.
            if (_sendmessages == null)
            {
                _sendmessages = new SendMessages(SENDMESSAGE_PRODUCTPWD);
                _sendmessages.ConnString = ConnectionString;
            }
            return _sendmessages.Verify(email, usercode, sessiontoken, ISP_APP_CODE);
        }

        [ComVisible(true)]
        public SendMessageOutcome SendMessage(string email, string usercode, string ConnectionString, enm_MsgType pType, enm_MsgPriority pPriority, string Description, string Subject, string Message, string RecipientList)
        {
            if (_sendmessages == null)
            {
                _sendmessages = new SendMessages(SENDMESSAGE_PRODUCTPWD);
                _sendmessages.ConnString = ConnectionString;
            }
            // Type and priority are cast by number into SendMessages' enums, so the values 10 to
            // 50 and 0 to 2 must match those enums.
            return _sendmessages.SendMessage(email, usercode, ISP_APP_CODE, (SendMessageType.enm_MsgType_int)pType, (SendMessageBody.enm_MsgPriority_int)pPriority, Description, Subject, Message, RecipientList);
        }

        /// <summary>
        /// Set by any successful SetProxy call as well as by GetProxyConfig, so once a caller sets
        /// a proxy option directly, this instance never reads ProxyConfig.xml.
        /// </summary>
        bool ProxyConfigLoaded = false;
        /// <summary>
        /// Holds the last contents read from ProxyConfig.xml; only GetProxyConfig uses it.
        /// </summary>
        ProxyConfig _proxyconfig;

        public RESULT SetProxy(string url)
        {
            // GetProxyConfig passes this as Url + ":" + Port, for example "proxy:8080".
            tsidclnt.RESULT_INT retval = tsidclnt.SetConfig(tsidclnt.FLAGS_int.PROXY, url);
            if (retval == tsidclnt.RESULT_INT.TSID_OK)
            {
                ProxyConfigLoaded = true;
            }
            return (RESULT)retval;
        }

        public RESULT SetProxyUserPwd(string userPwd)
        {
            // Takes user and password as one "user:password" string, the form GetProxyConfig
            // builds.
            tsidclnt.RESULT_INT retval = tsidclnt.SetConfig(tsidclnt.FLAGS_int.PROXY_USERPWD, userPwd);
            if (retval == tsidclnt.RESULT_INT.TSID_OK)
            {
                ProxyConfigLoaded = true;
            }
            return (RESULT)retval;
        }

        public RESULT SetProxyType(curl_proxytype type)
        {
            tsidclnt.RESULT_INT retval = tsidclnt.SetConfig(tsidclnt.FLAGS_int.PROXY_TYPE, (int)type);
            if (retval == tsidclnt.RESULT_INT.TSID_OK)
            {
                ProxyConfigLoaded = true;
            }
            return (RESULT)retval;
        }

        public RESULT SetProxyAuth(tsCurlAuth auth)
        {
            // The uint-to-int cast keeps the bits, so under the default unchecked context ONLY
            // arrives as int.MinValue and ANY as -17. A value outside 0 to 11 throws
            // KeyNotFoundException.
            uint _auth = GetCurlAuth[(int)auth];
            tsidclnt.RESULT_INT retval = tsidclnt.SetConfig(tsidclnt.FLAGS_int.PROXY_AUTH, (int)_auth);
            if (retval == tsidclnt.RESULT_INT.TSID_OK)
            {
                ProxyConfigLoaded = true;
            }
            return (RESULT)retval;
        }

        /// <summary>
        /// Plain pass-through that does not load proxy settings.
        /// </summary>
        public int GetVersion()
        {
            return tsidclnt.GetVersion();
        }

        [ComVisible(true)]
        public RESULT GetConsentsFile(string folder, string prefix)
        {
            GetProxyConfig();
            return (RESULT)tsidclnt.GetConsentsFile(ISP_APP_CODE, folder, prefix);
        }

        [ComVisible(true)]
        public RESULT UpdateConsents(string email, string sessionToken, int consensusOne, int consensusTwo)
        {
            GetProxyConfig();
            return (RESULT)tsidclnt.UpdateConsents(ISP_APP_CODE, ISP_AES_PASSWORD, email, sessionToken, consensusOne, consensusTwo);
        }
        #endregion

        #region "Funzioni private"

        /// <summary>
        /// Its only caller, the constructor, ignores the returned RESULT.
        /// </summary>
        private RESULT SetServerToStage()
        {
            return (RESULT)tsidclnt.SetConfig(tsidclnt.FLAGS_int.USE_STAGE, 1);
        }

        /// <summary>
        /// Returns a failing setter's code when one fails and TSID_OK on every other path,
        /// including exceptions.
        /// </summary>
        private RESULT GetProxyConfig()
        {
            if (ProxyConfigLoaded)
            {
                return RESULT.TSID_OK;
            }

            // The path is built once from the directory of the executing assembly's CodeBase and
            // reused after that.
            if (ConfigFilePath == "")
            {
                ConfigFilePath = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().CodeBase), "ProxyConfig.xml");
            }
            // Holds the decrypted proxy password for both tsidclnt and the WebProxy below; it
            // stays empty when User or Pwd is empty.
            string pwdDec = "";
            try
            {
                XmlSerializer serializer = new XmlSerializer(typeof(ProxyConfig));

                using (XmlReader reader = XmlReader.Create(ConfigFilePath))
                {
                    _proxyconfig = (ProxyConfig)serializer.Deserialize(reader);
                }

                if (_proxyconfig != null)
                {
                    // URL and port reach tsidclnt only when both are non-empty, joined as
                    // Url:Port.
                    if (_proxyconfig.Url != "" && _proxyconfig.Port != "")
                    {
                        // A successful SetProxy already sets ProxyConfigLoaded, so if a later step
                        // here returns early, the file is still not read again.
                        RESULT retval = SetProxy(_proxyconfig.Url + ":" + _proxyconfig.Port);
                        // se ho inserito qualcosa
                        if (retval != RESULT.TSID_OK)
                        {
                            return retval;
                        }
                    }

                    // The type is sent whenever a config was read, even if no URL was set.
                    RESULT rtn = SetProxyType(_proxyconfig.Type);
                    if (rtn != RESULT.TSID_OK)
                    {
                        return rtn;
                    }

                    if (_proxyconfig.User != "" && _proxyconfig.Pwd != "")
                    {
                        // Pwd holds Base64 text whose decoded form is passed to DecryptPwd.
                        // Invalid Base64 throws FormatException, which the general catch turns
                        // into TSID_OK.
                        pwdDec = DecodeBase64(_proxyconfig.Pwd);
                        pwdDec = DecryptPwd(pwdDec);
                        rtn = SetProxyUserPwd(_proxyconfig.User + ":" + pwdDec);
                        if (rtn != RESULT.TSID_OK)
                        {
                            return rtn;
                        }
                    }

                    rtn = SetProxyAuth(_proxyconfig.Auth);
                    if (rtn != RESULT.TSID_OK)
                    {
                        return rtn;
                    }
                }

                // WEB SERVICE
                // se http / https 
                if (_proxyconfig != null)
                {
                    // Only the HTTP-family proxy types are mirrored into .NET; SOCKS types are set
                    // in tsidclnt only.
                    if ((_proxyconfig.Type == curl_proxytype.CURLPROXY_HTTP) || (_proxyconfig.Type == curl_proxytype.CURLPROXY_HTTP_1_0) || (_proxyconfig.Type == curl_proxytype.CURLPROXY_HTTPS))
                    {
                        string url = _proxyconfig.Url;
                        if (!string.IsNullOrEmpty(url))
                        {
                            url = url.Replace("http://", "").Replace("https://", "");
                        }
                        // An empty Port falls back to 80; a non-numeric Port makes int.Parse throw
                        // into the general catch.
                        System.Net.WebProxy proxy = new System.Net.WebProxy(url, string.IsNullOrEmpty(_proxyconfig.Port) ? 80 : int.Parse(_proxyconfig.Port));
                        proxy.BypassProxyOnLocal = false;
                        if ((!string.IsNullOrEmpty(_proxyconfig.User)) && (!string.IsNullOrEmpty(pwdDec)))
                        {
                            proxy.Credentials = new System.Net.NetworkCredential(_proxyconfig.User, pwdDec);
                        }
                        // DefaultWebProxy is process-wide, so this changes the proxy for every
                        // WebRequest in the process that uses the default.
                        System.Net.WebRequest.DefaultWebProxy = proxy;
                    }
                }

                // After this, every later call returns at once.
                ProxyConfigLoaded = true;
                return RESULT.TSID_OK;
            }
            catch (System.IO.FileNotFoundException)
            {
                // A missing ProxyConfig.xml counts as no proxy and is not looked for again.
                ProxyConfigLoaded = true;
                //se il file non esiste non stampo l'errore
                return RESULT.TSID_OK;
            }
            catch (Exception ex)
            {
                // Returns TSID_OK without setting ProxyConfigLoaded (unless a setter already did),
                // so the next call tries the file again.
                return RESULT.TSID_OK;
            }
        }

        private string DecodeBase64(string value)
        {
            // The decoded bytes are read as UTF-8 text and become the input to DecryptPwd.
            byte[] bytes = Convert.FromBase64String(value);
            return Encoding.UTF8.GetString(bytes, 0, bytes.Length);
        }

        private string DecryptPwd(string p_pwd)
        {
            try
            {
                PasswordStorage _pwdstorage = new PasswordStorage();
                return _pwdstorage.XORDecrypt(p_pwd);
            }
            catch (Exception ex)
            {
                // On any failure the password becomes empty. GetProxyConfig then sends "user:" to
                // tsidclnt and gives WebProxy no credentials.
                return "";
            }
        }

        /// <summary>
        /// Empty until the first GetProxyConfig call fills it.
        /// </summary>
        private string ConfigFilePath = "";

        #endregion

    }


    #region "Classi Comunicazione"

    /// <summary>
    /// Contract for filling a MessageHead from a user and a caller name and reading it back through
    /// Head.
    /// </summary>
    internal interface IHeadMessageBuilder
    {
        void SetMessage(string user, string applCaller);
        MessageHead Head { get; }
    }

    /// <summary>
    /// Dual COM interface for send results, with Status and MessageOid reachable by DispIds 1 and
    /// 2.
    /// </summary>
    [Guid("baecd488-5eab-4946-a9d1-4ed246afd907")]
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface ISendMessageOutcome
    {
        [DispId(1)]
        SendMessageOutcomeStatus Status
        {
            get;
            set;
        }
        [DispId(2)]
        string MessageOid
        {
            get;
            set;
        }
    }
    #endregion
}
