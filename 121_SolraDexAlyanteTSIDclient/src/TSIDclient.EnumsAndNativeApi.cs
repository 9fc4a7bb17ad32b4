using System;
using System.Collections.Concurrent;
using System.Diagnostics.CodeAnalysis;
using System.Net.NetworkInformation;
using System.Runtime.InteropServices;
using System.Runtime.Serialization;
using System.Security.Cryptography;
using System.Text;
using System.Xml.XPath;
using SolraDex.Alyante.Security;

namespace SolraDex.Alyante.TSIDclient
{
    /// <summary>
    /// Specifica il tipo di validazione da utilizzare.
    /// </summary>
    [Serializable]
    public enum LicenceSignValidationType
    {
        /// <summary>
        /// Imposta la validazione come non attiva.
        /// </summary>
        [EnumMember]
        NoValidation = 0,

        /// <summary>
        /// Imposta la validazione come interna nell'ambiente di stage.
        /// </summary>
        [EnumMember]
        InternalOnStage,

        /// <summary>
        /// Imposta la validazione come interna nell'ambiente di produzione.
        /// </summary>
        [EnumMember]
        InternalProduction,

        /// <summary>
        /// Imposta la validazione come esterna nell'ambiente di produzione.
        /// </summary>
        [EnumMember]
        ExternalProduction,

        /// <summary>
        /// Imposta la validazione come esterna (come ExternalProduction).
        /// </summary>
        [EnumMember]
        External
    }

    /// <summary>
    /// Specifica 'Semantica' dei messaggi loggati.
    /// </summary>
    [Serializable]
    public enum LicenceLogLevel
    {
        /// <summary>
        /// Utilizza telmetria a livello di Debug
        /// </summary>
        [EnumMember]
        Debug = 1,

        /// <summary>
        /// Utilizza telmetria a livello di Informational
        /// </summary>
        [EnumMember]
        Info,

        /// <summary>
        /// Utilizza telmetria a livello di Error
        /// </summary>
        [EnumMember]
        Error,

        /// <summary>
        /// Utilizza telmetria a livello di Fatal
        /// </summary>
        [EnumMember]
        Fatal,

        /// <summary>
        /// Nessuna telemetria
        /// </summary>
        [EnumMember]
        None
    }

    /// <summary>
    /// P/Invoke surface for tsidclnt.dll. Every entry point is marshalled as ANSI, so characters
    /// outside the system code page do not survive the trip to native code.
    /// </summary>
    internal static class tsidclnt
    {
        /// <summary>
        /// Values must match the native return codes exactly. Codes 0 to 92 mirror libcurl's
        /// CURLcode numbering, so a number here is read the same way as a curl error.
        /// </summary>
        internal enum RESULT_INT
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

            /// <summary>
            /// Above this offset, errno-style codes are reported as 100 plus the C errno value. For
            /// example, EINVAL 22 becomes 122. The gaps at 115, 126, 135 and 137 are simply not
            /// declared.
            /// </summary>
            _TSID_STDC_OFFSET = 100,
            TSID_EPERM = 101,
            TSID_ENOENT = 102,
            TSID_ESRCH = 103,
            TSID_EINTR = 104,
            TSID_EIO = 105,
            TSID_ENXIO = 106,
            TSID_E2BIG = 107,
            TSID_ENOEXEC = 108,
            TSID_EBADF = 109,
            TSID_ECHILD = 110,
            TSID_EAGAIN = 111,
            TSID_ENOMEM = 112,
            TSID_EACCES = 113,
            TSID_EFAULT = 114,
            TSID_EBUSY = 116,
            TSID_EEXIST = 117,
            TSID_EXDEV = 118,
            TSID_ENODEV = 119,
            TSID_ENOTDIR = 120,
            TSID_EISDIR = 121,
            TSID_EINVAL = 122,
            TSID_ENFILE = 123,
            TSID_EMFILE = 124,
            TSID_ENOTTY = 125,
            TSID_EFBIG = 127,
            TSID_ENOSPC = 128,
            TSID_ESPIPE = 129,
            TSID_EROFS = 130,
            TSID_EMLINK = 131,
            TSID_EPIPE = 132,
            TSID_EDOM = 133,
            TSID_ERANGE = 134,
            /// <summary>
            /// EDEADLK and EDEADLOCK share 136. Converting 136 back to a name yields only one of
            /// the two.
            /// </summary>
            TSID_EDEADLK = 136,
            TSID_EDEADLOCK = 136,
            TSID_ENAMETOOLONG = 138,
            TSID_ENOLCK = 139,
            TSID_ENOSYS = 140,
            TSID_ENOTEMPTY = 141,
            TSID_EILSEQ = 142,
            TSID_STRUNCATE = 180,

            /// <summary>
            /// Negative value used for an exception inside the native call. Code that checks for
            /// non-zero treats it as a failure like any other.
            /// </summary>
            TSID_EXCEPTION = -1,
            /// <summary>
            /// Codes from 200 upward are returned by the identity service rather than by the
            /// transport.
            /// </summary>
            TSID_ACCESS_DENIED = 200,
            TSID_LOGIN_FAILED = 201,
            TSID_USER_NOT_ENABLED = 202,
            TSID_PASSWORD_EXPIRED = 203,
            TSID_RESET_PASSWORD = 208,
            TSID_MAXIMUM_LOGIN_ATTEMPTS = 209,
            TSID_INVALID_TOKEN = 217,
            TSID_NOT_AUTHORIZED = 221,
            TSID_APP_NOT_EXISTS = 321,

            TSID_VALIDATION_FAILED = 500,
            TSID_INVALID_PASSWORD = 502,
            TSID_INVALID_LOGIN = 506,
            TSID_REQUIRED_DATA = 520,

            /// <summary>
            /// Request-signature errors in the 900 range. 905 is returned when the request date is
            /// more than 5 minutes away from the server clock, so a skewed local clock fails here
            /// even with valid data.
            /// </summary>
            TSID_INVALID_EMAIL = 901, // Email non valida
            TSID_REQUEST_EXPIRED = 905, // La richiesta è scaduta (ovvero requestDate è oltre 5minuti dall'ora di sistema del server)
            TSID_EMPTY_APPCODE = 915, // AppCode vuoto
            TSID_EMPTY_REQUESTDATE = 916, // RequestDate vuoto
            TSID_EMPTY_MAC = 917, // MessageAuthCode vuoto

            TSID_ERR_TIMED_OUT = 1000
        }

        /// <summary>
        /// Flag numbers passed to tsidSetConfig. They start at 1, so there is no zero value, and
        /// they must match the native numbering.
        /// </summary>
        internal enum FLAGS_int
        {
            PROXY = 1,
            PROXY_USERPWD,
            PROXY_TYPE,
            PROXY_AUTH,
            USE_STAGE
        }

        /// <summary>
        /// Mirrors curl_proxytype. The value 3 is not defined in this set.
        /// </summary>
        internal enum curl_proxytype_int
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
        /// Bitmask values for the PROXY_AUTH setting, mirroring libcurl CURLAUTH. They can be
        /// combined with OR.
        /// </summary>
        internal const uint CURLAUTH_NONE = 0;
        internal const uint CURLAUTH_BASIC = 1;
        internal const uint CURLAUTH_DIGEST = 2;
        internal const uint CURLAUTH_NEGOTIATE = 4;
        /// <summary>
        /// NEGOTIATE, GSSNEGOTIATE and GSSAPI are the same bit, 4, so OR-ing them together changes
        /// nothing.
        /// </summary>
        internal const uint CURLAUTH_GSSNEGOTIATE = 4; /* Deprecated since name is a misunderstanding, this
  * is for GSS-Negotiate (SPNEGO), but may be
  * used for other types of authentication. */
        internal const uint CURLAUTH_GSSAPI = 4;
        internal const uint CURLAUTH_NTLM = 8;
        internal const uint CURLAUTH_DIGEST_IE = 0x10;
        internal const uint CURLAUTH_NTLM_WB = 0x20;
        /// <summary>
        /// Top bit 0x80000000. It restricts the choice to the single method it is OR-ed with.
        /// </summary>
        internal const uint CURLAUTH_ONLY = (1u << 31);
        /// <summary>
        /// Every bit except DIGEST_IE, which gives 0xFFFFFFEF.
        /// </summary>
        internal const uint CURLAUTH_ANY = (~CURLAUTH_DIGEST_IE);
        /// <summary>
        /// Every bit except BASIC and DIGEST_IE, which gives 0xFFFFFFEE. This keeps credentials
        /// from being sent in plain text.
        /// </summary>
        internal const uint CURLAUTH_ANYSAFE = (~(CURLAUTH_BASIC | CURLAUTH_DIGEST_IE));

        /// <summary>
        /// Attribute names passed as the param argument of GetUserData. They must match the native
        /// names exactly, including case.
        /// </summary>
        internal const string DATA_USER_CODE_INT = "UserCode";
        internal const string DATA_USERNAME_INT = "Username";
        internal const string DATA_EMAIL_INT = "Email";
        internal const string DATA_NAME_INT = "Name";
        internal const string DATA_SURNAME_INT = "Surname";
        internal const string DATA_LANGUAGE_INT = "Language";
        internal const string DATA_IS_EMAIL_VERIFIED_INT = "IsEmailVerified";
        internal const string DATA_IS_VALID_INT = "IsValid";
        internal const string DATA_ENABLED_INT = "Enabled";
        internal const string DATA_TOKEN_INT = "Token";
        internal const string DATA_SESSION_TOKEN_INT = "SessionToken";
        internal const string DATA_CREATION_DATE_INT = "CreationDate";
        internal const string DATA_EXPIRED_DATE_INT = "ExpiredDate";
        internal const string DATA_LAST_LOGIN_INT = "LastLogin";
        internal const string DATA_LAST_UPDATE_INT = "LastUpdate";
        internal const string DATA_LAST_CHANGE_PASSWORD_INT = "LastChangePassword";
        internal const string DATA_SESSION_TOKEN_EXPIRATION_DATE_INT = "SessionTokenExpirationDate";
        internal const string DATA_REFRESH_TOKEN_INT = "RefreshToken";
        /// <summary>
        /// RequiredConsents does not appear in the list in the GetUserData summary, but it is sent
        /// to the same call in the same way.
        /// </summary>
        internal const string DATA_REQUIRED_CONSENTS_INT = "RequiredConsents";

        /// <summary>
        /// Restituisce la versione del componente di autenticazione tsidclnt.dll
        /// </summary>
        /// <returns>
        /// ritorna 
        /// 0: la libreria non è stata caricata
        /// altro: valore di versione
        /// Attenzione: Il valore di versione è calcolato come minore, maggiore e build, ad esempio se la versione è 1.0.3 il valore restituito è 3. Per ottenere la versione tipo 1.0 è necessario fare il calcolo restituito/100 per i due valori maggiore e minore.
        /// </returns>
        [DllImport("tsidclnt.dll", EntryPoint = "tsidGetVersion", CharSet = CharSet.Ansi)]
        internal static extern int GetVersion();

        /// <summary>
        /// Imposta l'indirizzo del proxy.
        /// 
        /// Metodo deprecato -> usare SetConfig
        /// </summary>
        /// <param name="url"></param>
        /// <returns>Restituisce i codici di errore interni</returns>
        [DllImport("tsidclnt.dll", EntryPoint = "tsidSetProxy", CharSet = CharSet.Ansi)]
        [System.Obsolete("SetProxy è deprecata, usare SetConfig(FLAGS.PROXY, \"proxy\")")]
        internal static extern RESULT_INT SetProxy(string url);

        /// <summary>
        /// Imposta Username e Password per l'uso del proxy.
        /// 
        /// Metodo deprecato -> usare SetConfig
        /// </summary>
        /// <param name="userPwd">user:pwd</param>
        /// <returns></returns>
        [DllImport("tsidclnt.dll", EntryPoint = "tsidSetProxyUserPwd", CharSet = CharSet.Ansi)]
        [System.Obsolete("SetProxyUserPwd è deprecata, usare SetConfig(FLAGS.PROXY_USERPWD, \"user:pwd\")")]
        internal static extern RESULT_INT SetProxyUserPwd(string userPwd);

        /// <summary>
        /// Imposta il tipo di proxy da utilizzare:
        /// curl_proxytype
        /// Enumeration type that defines the type the proxy server. [CURLPROXY_HTTP | CURLPROXY_HTTP_1_0 | CURLPROXY_SOCKS4 | CURLPROXY_SOCKS5 | CURLPROXY_SOCKS4A | CURLPROXY_SOCKS5_HOSTNAME]
        /// Parametri:
        /// 0 = HTTP
        /// 1 = HTTP 1.0
        /// 4 = SOCKS 4
        /// 5 = SOCKS5
        /// 6 = SOCKS4a
        /// 7 = SOCKS5 with host name resolved by the proxy
        /// 
        /// Metodo deprecato -> usare SetConfig
        /// </summary>
        /// <param name="type"></param>
        /// <returns></returns>
        [DllImport("tsidclnt.dll", EntryPoint = "tsidSetProxyType", CharSet = CharSet.Ansi)]
        [System.Obsolete("SetProxyType è deprecata, usare SetConfig(FLAGS.PROXY_TYPE, type)")]
        internal static extern RESULT_INT SetProxyType(curl_proxytype_int type);

        /// <summary>
        /// Imposta il tipo di autenticazione da utilizzare per il proxy.
        /// Il tipo determina il livello di sicurezza:
        /// Sempre meno sicuro ma sempre meno richiesto:
        /// NEGOTIATE
        /// NTLM
        /// DIGEST
        /// BASIC
        /// Metodo deprecato -> usare SetConfig
        /// </summary>
        /// <param name="auth"></param>
        /// <returns></returns>
        [DllImport("tsidclnt.dll", EntryPoint = "tsidSetProxyAuth", CharSet = CharSet.Ansi)]
        [System.Obsolete("SetProxyAuth è deprecata, usare SetConfig(FLAGS.PROXY_AUTH, auth)")]
        internal static extern RESULT_INT SetProxyAuth(uint auth);

        /// <summary>
        /// Imposta le configurazioni generali con la funzione tsidSetConfig
        /// </summary>
        /// <param name="flag">[PROXY | PROXY_USERPWD | PROXY_TYPE | PROXY_AUTH | USE_STAGE]</param>
        /// <param name="value">Il valore da impostare</param>
        /// <returns>Restituisce i codici di errore interni</returns>
        [DllImport("tsidclnt.dll", EntryPoint = "tsidSetConfig", CharSet = CharSet.Ansi)]
        internal static extern RESULT_INT SetConfig(FLAGS_int flag, int value);

        /// <summary>
        /// Imposta le configurazioni generali con la funzione tsidSetConfig
        /// </summary>
        /// <param name="flag">[PROXY | PROXY_USERPWD | PROXY_TYPE | PROXY_AUTH | USE_STAGE]</param>
        /// <param name="value">Il valore da impostare</param>
        /// <returns>Restituisce i codici di errore interni</returns>
        [DllImport("tsidclnt.dll", EntryPoint = "tsidSetConfig", CharSet = CharSet.Ansi)]
        internal static extern RESULT_INT SetConfig(FLAGS_int flag, string value);

        /// <summary>
        /// Controlla che il servizio sia raggiungibile utilizzando gli eventuali impostamenti di proxy specificati.
        /// </summary>
        /// <returns>
        /// I codici di ritorno possibili sono:
        /// TSID_COULDNT_RESOLVE_HOST = 6 // Il server non è raggiungibile, verificare username internet-explorer e configurazione proxy.
        /// TSID_OK = 0 // Il servizio è raggiungibile
        /// TSID_OPERATION_TIMEDOUT = 28 // Timeout, impossibile contattare il servizio
        /// TSID_COULDNT_RESOLVE_PROXY = 5 // Proxy non risolvibile
        /// TSID_COULDNT_CONNECT = 7 // Impossibile contattare il servizio - tentare di utilizzare parametro tsidSetProxyUserPwd / tsidSetProxyAuth
        /// TSID_EXCEPTION = -1 // Eccezione
        /// </returns>
        [DllImport("tsidclnt.dll", EntryPoint = "tsidCheckService", CharSet = CharSet.Ansi)]
        internal static extern RESULT_INT CheckService();

        /// <summary>
        /// Verifica che l'utenza sia censita nel DB interno:
        /// 
        /// I codici di ritorno possibili sono:
        /// TSID_OK = 0
        /// TSID_COULDNT_RESOLVE_HOST = 6
        /// TSID_NOT_AUTHORIZED = 221
        /// TSID_EXCEPTION = -1 // Eccezione
        /// 
        /// </summary>
        /// <param name="appCode"></param>
        /// <param name="email"></param>
        /// <param name="password"></param>
        /// <returns></returns>
        [DllImport("tsidclnt.dll", EntryPoint = "tsidOfflineAuthA", CharSet = CharSet.Ansi)]
        internal static extern RESULT_INT OfflineAuth(string appCode, string email, string password);

        /// <summary>
        /// Effettua una chiamata a tsids per verificare l'utenza.\n
        /// 
        /// connection_err viene usato sia per le connessioni che per gli errori di risoluzione di dns
        /// \param[in] const char* ptr_app_code	   - codice app da autenticare
        /// \param[in] const char* ptr_app_aes_key - key privata relativa all'app code
        /// \param[in] const char* ptr_app_aes_iv  - iv privata relativa all'app code 
        /// \param[in] const char* ptr_email	   - email utente
        /// \param[in] const char* ptr_password    - password utente
        /// \return Restituisce i codici di errore interni.\n
        /// In caso di autenticazione corretta.\n 
        /// Per ottenere i dati usare tsidGetUserDataA([param], username)
        /// </summary>
        /// <param name="appCode">codice app da autenticare</param>
        /// <param name="appAESKey">key privata relativa all'app code</param>
        /// <param name="appAESIV">iv privata relativa all'app code </param>
        /// <param name="email">email utente</param>
        /// <param name="password">password utente</param>
        /// <returns></returns>
        [DllImport("tsidclnt.dll", EntryPoint = "tsidOnlineAuthA", CharSet = CharSet.Ansi)]
        internal static extern RESULT_INT OnlineAuth(string appCode, string appAESKey, string appAESIV, string email, string password);
        /// <summary>
        /// 
        /// Restituisce la stringa con l'attributo richiesto
        /// param ="SessionToken" DATA_SESSION_TOKEN_INT
        /// param ="Username" DATA_USERNAME_INT
        /// param ="UserCode" DATA_USER_CODE_INT
        /// param ="Email" DATA_EMAIL_INT
        /// 
        /// param ="IsValid" Using tsidGetUserData("IsValid", username) otteniamo:
        ///     user_valid = 0; // Utente non abilitato (1)    
        ///     user_valid = 1; // utente abilitato (2)    
        ///     user_valid = 2; // Appcode per l'utente non valido, ovvero impossibile accedere all'applicativo (3)
        /// TSIDGetData("Name", utente)			       
        /// TSIDGetData("Surname", utente)		       
        /// TSIDGetData("Token", utente)			   
        /// TSIDGetData("Language", utente)		       
        /// TSIDGetData("IsEmailVerified", utente)      
        /// TSIDGetData("CreationDate", utente)	       
        /// TSIDGetData("ExpiredDate", utente)	       
        /// TSIDGetData("LastLogin", utente)		       
        /// TSIDGetData("LastUpdate", utente)	       
        /// TSIDGetData("LastChangePassword", utente)   
        /// TSIDGetData("Enabled", utente)		       
        /// TSIDGetData("SessionTokenExpirationDate", utente)
        /// TSIDGetData("RefreshToken", utente)
        /// </summary>
        /// <param name="appCode"></param>
        /// <param name="email"></param>
        /// <param name="password"></param>
        /// <param name="param"></param>
        /// <param name="buffer"></param>
        /// <returns></returns>
        [DllImport("tsidclnt.dll", EntryPoint = "tsidGetUserDataA", CharSet = CharSet.Ansi)]
        internal static extern int GetUserData(string appCode, string email, string password, string param, StringBuilder buffer, uint length);
        #region Me serve solo per ottenere il buffer
        /// <summary>
        /// Same native entry point, declared with a single out byte instead of a StringBuilder.
        /// Only one byte is marshalled back, so the length argument must not exceed 1, otherwise
        /// the native side could write past that byte.
        /// </summary>
        [DllImport("tsidclnt.dll", EntryPoint = "tsidGetUserDataA", CharSet = CharSet.Ansi)]
        internal static extern int GetUserData(string appCode, string email, string password, string param, out byte buffer, uint length);
        #endregion

        /// <summary>
        /// The caller provides the StringBuilder, and its capacity should match length so the
        /// native side writes no more than it allocated.
        /// </summary>
        [DllImport("tsidclnt.dll", EntryPoint = "tsidGetErrorMessage", CharSet = CharSet.Ansi)]
        internal static extern int GetErrorMessage(RESULT_INT result, StringBuilder buffer, uint length);

        /// <summary>
        /// Native consents-file call. The int return is not typed as RESULT_INT, so callers compare
        /// it against the enum values themselves.
        /// </summary>
        [DllImport("tsidclnt.dll", EntryPoint = "tsidGetConsentsFileA", CharSet = CharSet.Ansi)]
        internal static extern int GetConsentsFile(string appCode, string folder, string prefix);

        /// <summary>
        /// Takes the AES key but no IV, unlike OnlineAuth. The two consent values are passed as
        /// plain ints, and the result is an int that is not typed as RESULT_INT.
        /// </summary>
        [DllImport("tsidclnt.dll", EntryPoint = "tsidUpdateConsentsA", CharSet = CharSet.Ansi)]
        internal static extern int UpdateConsents(string appCode, string appAESKey, string email, string sessionToken, int consensusOne, int consensusTwo);
    }
}
