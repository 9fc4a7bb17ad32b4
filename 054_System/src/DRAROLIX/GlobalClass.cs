/*
 * Exposes an archive web service to COM callers: DTO classes carry plain values in and out, and
 * CGCLS_ARCHPLUSWS maps them onto service calls. Each call builds its own BasicHttpBinding and
 * client from endpoint strings held on the instance, so EndPointAuth and EndPointDocs must be set
 * first. A full exchange runs CryptoInit, then Login with the returned session id and IP, then
 * DownloadDoc with the returned token. LoginAndDownload performs that chain on a fresh instance.
 * Failures inside each call are caught and returned as exception text in the response's error
 * field rather than thrown.
 */
using DRAROLIX;
using System;
using System.IO;
using System.Net;
using System.Net.Security;
using System.ServiceModel;
using System.Runtime.InteropServices;
using System.Security.Cryptography.X509Certificates;
using ArchiviaWS.V1;
using ValroVex.EDM;

namespace DRAROLIX
{
    /// <summary>
    /// Input for DownloadDoc. Every string starts empty and sysRecord starts at zero, so a COM
    /// caller never reads a null. DownloadDoc passes sid, sysRecord, sysSeriale and token to the
    /// service.
    /// </summary>
    [ComVisible(true)]
    [ClassInterfaceAttribute(ClassInterfaceType.None)]
    public class DownloadDocRequestDTO : _DownloadDocRequestDTO
    {
        private string _fileIndex;
        private string _fileType;
        private string _sid;
        private int _sysRecord;
        private string _sysSeriale;
        private string _token;

        public string fileIndex
        {
            get => this._fileIndex;
            set => this._fileIndex = value;
        }

        public string fileType
        {
            get => this._fileType;
            set => this._fileType = value;
        }

        public string sid
        {
            get => this._sid;
            set => this._sid = value;
        }

        public int sysRecord
        {
            get => this._sysRecord;
            set => this._sysRecord = value;
        }

        public string sysSeriale
        {
            get => this._sysSeriale;
            set => this._sysSeriale = value;
        }

        public string token
        {
            get => this._token;
            set => this._token = value;
        }

        public DownloadDocRequestDTO()
        {
            this._fileIndex = "";
            this._fileType = "";
            this._sid = "";
            this._sysRecord = 0;
            this._sysSeriale = "";
            this._token = "";
        }


    }


    /// <summary>
    /// Output of DownloadDoc. Both fields start null. DownloadDoc sets error to an empty string
    /// only after the file is fully written, so an empty error marks success.
    /// </summary>
    [ComVisible(true)]
    [ClassInterfaceAttribute(ClassInterfaceType.None)]
    public class DownloadDocResponseDTO : _DownloadDocResponseDTO
    {
        private string _error;
        private string _fileName;

        public string error
        {
            get => this._error;
            set => this._error = value;
        }

        public string fileName
        {
            get => this._fileName;
            set => this._fileName = value;
        }
    }

    /// <summary>
    /// Carries everything LoginAndDownload needs for the full chain: credentials, database serial,
    /// both endpoints, the record to fetch and the destination folder.
    /// </summary>
    [ComVisible(true)]
    [ClassInterfaceAttribute(ClassInterfaceType.None)]
    public class LoginAndDownloadRequestDTO : _LoginAndDownloadRequestDTO
    {
        private string _username;
        private string _password;
        private string _dbSerial;
        private string _fileDestPath;
        private int _sysRecord;
        private string _sysSeriale;
        private string _endPointAuth;
        private string _endPointDocs;

        public string username
        {
            get => this._username;
            set => this._username = value;
        }

        public string password
        {
            get => this._password;
            set => this._password = value;
        }

        public string dbSerial
        {
            get => this._dbSerial;
            set => this._dbSerial = value;
        }

        public string fileDestPath
        {
            get => this._fileDestPath;
            set => this._fileDestPath = value;
        }

        public int sysRecord
        {
            get => this._sysRecord;
            set => this._sysRecord = value;
        }

        public string sysSeriale
        {
            get => this._sysSeriale;
            set => this._sysSeriale = value;
        }

        public string endPointAuth
        {
            get => this._endPointAuth;
            set => this._endPointAuth = value;
        }
        public string endPointDocs
        {
            get => this._endPointDocs;
            set => this._endPointDocs = value;
        }

        public LoginAndDownloadRequestDTO()
        {
            this._username = "";
            this._password = "";
            this._dbSerial = "";
            this._fileDestPath = "";
            // The default record number here is -1, while DownloadDocRequestDTO defaults to zero.
            // LoginAndDownload forwards whatever value is set here unchanged.
            this._sysRecord = -1;
            this._sysSeriale = "";
            this._endPointAuth = "";
            this._endPointDocs = "";
        }
    }


    /// <summary>
    /// Result of LoginAndDownload. fileName is set only on success, which is when error is empty.
    /// </summary>
    [ComVisible(true)]
    [ClassInterfaceAttribute(ClassInterfaceType.None)]
    public class LoginAndDownloadResponseDTO : _LoginAndDownloadResponseDTO
    {
        private string _error;
        private string _fileName;

        public string error
        {
            get => this._error;
            set => this._error = value;
        }

        public string fileName
        {
            get => this._fileName;
            set => this._fileName = value;
        }
    }

    /// <summary>
    /// Login copies the service's error, token and expiry into this object. The token is what
    /// DownloadDoc later sends with the download request.
    /// </summary>
    [ComVisible(true)]
    [ClassInterfaceAttribute(ClassInterfaceType.None)]
    public class LoginResponseDTO : _LoginResponseDTO
    {
        private string _error;
        private string _token;
        private DateTime _tokenExpireTime;

        public string error
        {
            get => this._error;
            set => this._error = value;
        }

        public string token
        {
            get => this._token;
            set => this._token = value;
        }

        public DateTime tokenExpireTime
        {
            get => this._tokenExpireTime;
            set => this._tokenExpireTime = value;
        }
    }

    /// <summary>
    /// Login overwrites digest with a value computed from userID, the instance's password and IP,
    /// and sid. Whatever the caller puts in digest is replaced.
    /// </summary>
    [ComVisible(true)]
    [ClassInterfaceAttribute(ClassInterfaceType.None)]
    public class LoginRequestDTO : _LoginRequestDTO
    {
        private string _dbSerial;
        private string _digest;
        private string _sid;
        private string _userID;

        public string dbSerial
        {
            get => this._dbSerial;
            set => this._dbSerial = value;
        }

        public string digest
        {
            get => this._digest;
            set => this._digest = value;
        }

        public string sid
        {
            get => this._sid;
            set => this._sid = value;
        }

        public string userID
        {
            get => this._userID;
            set => this._userID = value;
        }

        public LoginRequestDTO()
        {
            this._dbSerial = "";
            this._digest = "";
            this._sid = "";
            this._userID = "";
        }
    }

    /// <summary>
    /// Both sid and ipAddress feed the next Login: sid goes into the login request, and ipAddress
    /// goes into the digest.
    /// </summary>
    [ComVisible(true)]
    [ClassInterfaceAttribute(ClassInterfaceType.None)]
    public class CryptoInitResponseDTO : _CryptoInitResponseDTO
    {
        private string _error;
        private string _ipAddress;
        private string _publicKey;
        private string _sid;

        public string error
        {
            get => this._error;
            set => this._error = value;
        }

        public string ipAddress
        {
            get => this._ipAddress;
            set => this._ipAddress = value;
        }

        public string publicKey
        {
            get => this._publicKey;
            set => this._publicKey = value;
        }

        public string sid
        {
            get => this._sid;
            set => this._sid = value;
        }
    }

    /// <summary>
    /// LoginAndDownload never sets these fields, so it sends these defaults: cryptoType 0 and an
    /// empty publicKey.
    /// </summary>
    [ComVisible(true)]
    [ClassInterfaceAttribute(ClassInterfaceType.None)]
    public class CryptoInitRequestDTO : _CryptoInitRequestDTO
    {
        private int _cryptoType;
        private string _publicKey;

        public int cryptoType
        {
            get => this._cryptoType;
            set => this._cryptoType = value;
        }

        public string publicKey
        {
            get => this._publicKey;
            set => this._publicKey = value;
        }

        public CryptoInitRequestDTO()
        {
            this._cryptoType = 0;
            this._publicKey = "";
        }
    }

    /// <summary>
    /// Implements the ICertificatePolicy callback. It accepts a certificate only when
    /// certificateProblem is zero, meaning no problem was reported.
    /// </summary>
    public class AcceptAllCertificatePolicy : ICertificatePolicy
    {
        public bool CheckValidationResult(ServicePoint srvPoint, X509Certificate certificate, WebRequest request, int certificateProblem)
        {
            return certificateProblem == 0;
        }
    }
    /// <summary>
    /// The instance fields are state shared between calls: Login reads password and ip, DownloadDoc
    /// reads fileDestPath, and each call reads its own endpoint string.
    /// </summary>
    [ComVisible(true)]
    [ClassInterfaceAttribute(ClassInterfaceType.None)]
    public class CGCLS_ARCHPLUSWS : _ICLS_ARCHPLUSWS
    {
        private string username = "";
        private string password = "";
        private string ip = "";
        private string fileDestPath = "";
        private string endPointAuth = "";
        private string endPointDocs = "";

        /// <summary>
        /// Sends the crypto type and public key to the auth endpoint, then copies error, IP
        /// address, public key and session id back. On a failure, such as an unusable endpoint
        /// address, the other response fields are left as they were and error receives the
        /// exception text.
        /// </summary>
        public void CryptoInit(ref CryptoInitRequestDTO cryptoRequest,
            ref CryptoInitResponseDTO cryptoResponse)
        {
            try
            {
                BasicHttpBinding binding = new BasicHttpBinding();
                binding.Name = "BasicHttpBinding_IAuth";
                // The same ten seconds covers opening, sending and receiving. A slower service
                // shows up as a timeout exception text in error.
                TimeSpan time = new TimeSpan(0, 0, 10);
                binding.OpenTimeout = time;
                binding.ReceiveTimeout = time;
                binding.SendTimeout = time;
                binding.AllowCookies = false;
                binding.BypassProxyOnLocal = false;
                binding.HostNameComparisonMode = HostNameComparisonMode.StrongWildcard;
                // The buffer pool holds 512 KiB, and a single message may reach 209715200 bytes,
                // which is 200 MiB. A larger reply fails.
                binding.MaxBufferPoolSize = 524288;
                binding.MaxBufferSize = 209715200;
                binding.MaxReceivedMessageSize = 209715200;
                // The auth binding uses streamed text, while DownloadDoc builds its own binding
                // with buffered MTOM. Changing one binding does not change the other.
                binding.TransferMode = TransferMode.Streamed;
                binding.MessageEncoding = WSMessageEncoding.Text;

                EndpointAddress endpoint = new EndpointAddress(endPointAuth);
                AuthClient wsClient = new AuthClient(binding, endpoint);

                ArchiviaWS.V1.AuthCryptoInitRequest cir = new ArchiviaWS.V1.AuthCryptoInitRequest();
                ArchiviaWS.V1.AuthCryptoInitResponse cor=new ArchiviaWS.V1.AuthCryptoInitResponse();

                cir.CryptoType = cryptoRequest.cryptoType;
                cir.PublicKey = cryptoRequest.publicKey;

                cor = wsClient.CryptoInit(cir);

                cryptoResponse.error = cor.Error;
                cryptoResponse.ipAddress = cor.IPAddress;
                cryptoResponse.publicKey = cor.PublicKey;
                cryptoResponse.sid = cor.SID;
            }
            catch (Exception ex)
            {
                cryptoResponse.error=ex.ToString();
            }
        }

        public void Login(ref LoginRequestDTO loginRequest,
            ref LoginResponseDTO loginResponse)
        {
            try
            {
                // The digest is built from the instance's password and ip, not from fields of
                // loginRequest, so Password and Ip must be set before calling; by default both are
                // empty strings. The computed value also replaces loginRequest.digest, where the
                // caller can see it.
                string digest = ComputeDigest(loginRequest.userID, this.password, ip, loginRequest.sid);
                loginRequest.digest=digest;

                BasicHttpBinding binding = new BasicHttpBinding();
                binding.Name = "BasicHttpBinding_IAuth";
                TimeSpan time = new TimeSpan(0, 0, 10);
                binding.OpenTimeout = time;
                binding.ReceiveTimeout = time;
                binding.SendTimeout = time;
                binding.AllowCookies = false;
                binding.BypassProxyOnLocal = false;
                binding.HostNameComparisonMode = HostNameComparisonMode.StrongWildcard;
                binding.MaxBufferPoolSize = 524288;
                binding.MaxBufferSize = 209715200;
                binding.MaxReceivedMessageSize = 209715200;
                binding.TransferMode = TransferMode.Streamed;
                binding.MessageEncoding = WSMessageEncoding.Text;

                EndpointAddress endpoint = new EndpointAddress(endPointAuth);
                AuthClient wsClient = new AuthClient(binding, endpoint);

                ArchiviaWS.V1.AuthLoginRequest lir = new ArchiviaWS.V1.AuthLoginRequest();
                ArchiviaWS.V1.AuthLoginResponse lor = new ArchiviaWS.V1.AuthLoginResponse();

                lir.DbSerial = loginRequest.dbSerial;
                lir.Digest = digest;
                lir.UserID = loginRequest.userID;
                lir.SID = loginRequest.sid;

                // The SID sent here is the same one hashed into the digest, so the two always
                // match. It must come from the preceding CryptoInit.
                lor = wsClient.Login(lir);

                loginResponse.error = lor.Error;
                loginResponse.token = lor.Token;
                loginResponse.tokenExpireTime = lor.TokenExpireTime;

            }
            catch (Exception ex)
            {
                loginResponse.error=ex.ToString();
            }
        }

        public void DownloadDoc(ref DownloadDocRequestDTO downloadDocRequest,
            ref DownloadDocResponseDTO downloadDocResponse)
        {
            try
            {

                // Uses the document endpoint with buffered MTOM encoding, so the whole reply, up
                // to the 200 MiB limit, is held in memory before content is read.
                BasicHttpBinding binding = new BasicHttpBinding();
                binding.Name = "BasicHttpBinding_IDocument";
                TimeSpan time = new TimeSpan(0, 0, 10);
                binding.OpenTimeout = time;
                binding.ReceiveTimeout = time;
                binding.SendTimeout = time;
                binding.AllowCookies = false;
                binding.BypassProxyOnLocal = false;
                binding.HostNameComparisonMode = HostNameComparisonMode.StrongWildcard;
                binding.MaxBufferPoolSize = 524288;
                binding.MaxBufferSize = 209715200;
                binding.MaxReceivedMessageSize = 209715200;
                binding.TransferMode = TransferMode.Buffered;
                binding.MessageEncoding = WSMessageEncoding.Mtom;

                EndpointAddress endpoint = new EndpointAddress(endPointDocs);
                DocumentClient wsClient = new DocumentClient(binding, endpoint);

                string fileName;
                long SHA1;
                string security;
                System.IO.Stream content;

                // The request always asks for the File index and the Main file type, whatever
                // values the request DTO holds.
                fileName = wsClient.Download(ArchivioGetFile.File, ArchivioFileType.Main, downloadDocRequest.sid,
                    downloadDocRequest.sysRecord, downloadDocRequest.sysSeriale,
                    downloadDocRequest.token, out SHA1, out security, out content);

                // Keeps only the last path segment of the name the server returns. For example,
                // dir/sub/a.pdf becomes a.pdf.
                fileName = Path.GetFileName(fileName);

                // The path is plain string concatenation, so FileDestPath needs its trailing
                // separator: C:\out\ plus a.pdf gives C:\out\a.pdf, but C:\out plus a.pdf gives
                // C:\outa.pdf. FileMode.Create overwrites any existing file with that name.
                using (FileStream outFIle = new FileStream(fileDestPath + fileName, FileMode.Create, FileAccess.Write))
                {
                    // Copies in 2048-byte chunks until Read returns zero. A short read writes only
                    // the bytes actually received.
                    byte[] readByte = new byte[2048];
                    int bytes = content.Read(readByte, 0, 2048);
                    while (bytes > 0)
                    {
                        outFIle.Write(readByte, 0, bytes);
                        bytes = content.Read(readByte, 0, 2048);
                    }
                    outFIle.Close();

                    // Success is marked only after the copy completes. An exception during the
                    // copy leaves a partial file on disk, and error holds the exception text.
                    downloadDocResponse.error = "";
                    downloadDocResponse.fileName = fileName;

                }
            }
            catch (Exception ex)
            {
                downloadDocResponse.error = ex.ToString();
            }
        }

        /// <summary>
        /// Runs the whole chain on a new instance, so this instance's own fields are neither read
        /// nor changed. A non-empty error from any step is rethrown and caught below, so the caller
        /// receives exception text that wraps that message rather than the bare message.
        /// </summary>
        public void LoginAndDownload(ref LoginAndDownloadRequestDTO loginAndDownloadRequest,
            ref LoginAndDownloadResponseDTO loginAndDownloadResponse)
        {
            try
            {
                CGCLS_ARCHPLUSWS wsClient = new CGCLS_ARCHPLUSWS();
                wsClient.EndPointAuth=loginAndDownloadRequest.endPointAuth;
                wsClient.EndPointDocs=loginAndDownloadRequest.endPointDocs;

                CryptoInitRequestDTO cir = new CryptoInitRequestDTO();
                CryptoInitResponseDTO cor = new CryptoInitResponseDTO();

                // An error from CryptoInit stops the sequence and is passed on to the caller.
                wsClient.CryptoInit(ref cir, ref cor);
                if (!string.IsNullOrEmpty(cor.error))
                    throw new Exception(cor.error);

                // The IP reported by CryptoInit must be stored before Login, because ComputeDigest
                // hashes it into the digest.
                wsClient.Ip = cor.ipAddress;
                LoginRequestDTO lir = new LoginRequestDTO();
                LoginResponseDTO lor = new LoginResponseDTO();

                lir.dbSerial = loginAndDownloadRequest.dbSerial;
                lir.sid = cor.sid;
                lir.userID = loginAndDownloadRequest.username;

                // The password goes onto the instance rather than into the request, because Login
                // reads it from the instance.
                wsClient.password = loginAndDownloadRequest.password;

                wsClient.Login(ref lir, ref lor);
                if (!string.IsNullOrEmpty(lor.error))
                    throw new Exception(lor.error);

                DownloadDocRequestDTO ddr = new DownloadDocRequestDTO();
                DownloadDocResponseDTO ddor = new DownloadDocResponseDTO();

                // Must be set before DownloadDoc, which prefixes this path to the downloaded file
                // name.
                wsClient.FileDestPath = loginAndDownloadRequest.fileDestPath;

                ddr.fileIndex = "File";
                ddr.fileType = "Main";
                // The session id from CryptoInit is reused here together with the login token.
                ddr.sid = cor.sid;
                ddr.sysRecord = loginAndDownloadRequest.sysRecord;
                ddr.sysSeriale = loginAndDownloadRequest.sysSeriale;
                ddr.token = lor.token;

                wsClient.DownloadDoc(ref ddr, ref ddor);

                // Compares against an empty string, which DownloadDoc writes only on success. On
                // failure, the detailed error text is replaced by the generic message below.
                if (ddor.error == "")
                {
                    loginAndDownloadResponse.error = "";
                    loginAndDownloadResponse.fileName = ddor.fileName;
                }
                else
                {
                    throw new Exception("Download Doc Error");
                }
            }
            catch (Exception ex)
            {
                loginAndDownloadResponse.error = ex.ToString();
            }
        }

        /// <summary>
        /// Password and Ip feed ComputeDigest through Login. FileDestPath feeds DownloadDoc, and
        /// the two endpoints feed the service clients.
        /// </summary>
        public string Username { get => this.username; set => this.username = value; }
        public string Password { get => this.password; set => this.password = value; }
        public string Ip { get => this.ip; set => this.ip = value; }
        public string FileDestPath { get => this.fileDestPath; set => this.fileDestPath = value; }
        public string EndPointAuth { get => this.endPointAuth; set => this.endPointAuth = value; }
        public string EndPointDocs { get => this.endPointDocs; set => this.endPointDocs = value; }

        /// <summary>
        /// Chains three SHA-1 hex digests. h1 is SHA1(password) in lowercase hex. h2 is
        /// SHA1(lowercased username + h1) in uppercase hex. The result is SHA1(lowercased username
        /// + ip + h2 + sid) in lowercase hex. Each digest is 40 characters long, so for the user ab
        /// the second hash input has 42 characters. The password keeps its original case. A null
        /// username or password throws, and Login catches the exception.
        /// </summary>
        private static string ComputeDigest(string username, string password, string ip, string sid)
        {
            var digest = password.TextSHA1();
            password = password.ToLower();
            username = username.ToLower();
            var digest2 = (username + digest).TextSHA1().ToUpper();

            return (username + ip + digest2 + sid).TextSHA1();
        }
    }

}
