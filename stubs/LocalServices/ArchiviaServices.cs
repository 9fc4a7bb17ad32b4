// Stand-in (not the product's services) of the document archive that 054_System (DRAROLIX) calls, for its tests
// (Soap.Tests) and its example, on 127.0.0.1. Auth (a WCF ServiceHost, streamed basicHttp): CryptoInit opens a
// session (a fresh SID) and reports the caller's address as ClientAddress; Login checks the digest
// sha1(lower(user) + ip + SHA1(lower(user) + sha1(password)) + sid) against its account, that session and address,
// and issues a token for the session. Docs (an HttpListener: it answers MTOM, which Mono's ServiceHost can't write):
// a DownloadRequest whose token was issued for its SID gets the archived file of the record asked (Documents).
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography;
using System.ServiceModel;
using System.Text;
using System.Threading.Tasks;
using System.Xml.Linq;
using ArchiviaWS.V1;

namespace LocalServices
{
    [ServiceBehavior(InstanceContextMode = InstanceContextMode.Single, IncludeExceptionDetailInFaults = true)]
    public sealed class ArchiviaServices : IAuth, IDisposable
    {
        private const string Ns = "http://solradex.com/ArchiviaWS/V1";
        private readonly string user;
        private readonly string password;
        private readonly HashSet<string> sessions = new HashSet<string>();
        private readonly Dictionary<string, string> tokens = new Dictionary<string, string>();
        private readonly SoapHost auth;
        private readonly SoapListener docs;
        public string ClientAddress = "127.0.0.1";
        public AuthLoginRequest LastLogin;
        /// <summary>The archive: file name and content of each record.</summary>
        public readonly Dictionary<int, KeyValuePair<string, byte[]>> Documents = new Dictionary<int, KeyValuePair<string, byte[]>>();

        public ArchiviaServices(string user, string password)
        {
            this.user = user;
            this.password = password;
            auth = new SoapHost(this, typeof(IAuth), new BasicHttpBinding { TransferMode = TransferMode.Streamed }, "auth");
            docs = new SoapListener((action, body) => Download(body), "docs");
        }

        public string AuthAddress { get { return auth.Address; } }
        public string DocsAddress { get { return docs.Address; } }
        public string LastDocsRequest { get { return docs.LastRequest; } }

        private static string Sha1(string s) =>
            string.Concat(SHA1.Create().ComputeHash(Encoding.UTF8.GetBytes(s)).Select(b => b.ToString("x2")));

        public AuthCryptoInitResponse CryptoInit(AuthCryptoInitRequest data)
        {
            string sid = "S" + (sessions.Count + 1);
            sessions.Add(sid);
            return new AuthCryptoInitResponse { SID = sid, IPAddress = ClientAddress, PublicKey = "K" + data.CryptoType, Error = "" };
        }

        public AuthLoginResponse Login(AuthLoginRequest data)
        {
            LastLogin = data;
            string expected = Sha1(user.ToLower() + ClientAddress + Sha1(user.ToLower() + Sha1(password)).ToUpper() + data.SID);
            if (!sessions.Contains(data.SID ?? "") || !string.Equals(data.UserID, user, StringComparison.OrdinalIgnoreCase) || data.Digest != expected)
                throw new FaultException("bad digest for " + data.UserID);
            string token = Guid.NewGuid().ToString("N");
            tokens[token] = data.SID;
            return new AuthLoginResponse { Token = token, TokenExpireTime = DateTime.Today.AddDays(1), Error = "" };
        }

        private SoapListener.Reply Download(string body)
        {
            var envelope = XElement.Parse(body.Substring(body.IndexOf("<s:Envelope"), body.IndexOf("</s:Envelope>") - body.IndexOf("<s:Envelope") + 13));
            XNamespace ns = Ns;
            var request = envelope.Descendants(ns + "DownloadRequest").Single();
            string sid;
            if (!tokens.TryGetValue((string)request.Element(ns + "Token") ?? "", out sid) || sid != (string)request.Element(ns + "SID"))
                return SoapListener.Fault("invalid token");
            KeyValuePair<string, byte[]> document;
            if (!Documents.TryGetValue((int)request.Element(ns + "SysRecord"), out document))
                return SoapListener.Fault("record " + (string)request.Element(ns + "SysRecord") + " not found");
            var h = $"<h:FileName xmlns:h=\"{Ns}\">{document.Key}</h:FileName><h:FileSize xmlns:h=\"{Ns}\">{document.Value.Length}</h:FileSize>"
                + $"<h:SHA1 xmlns:h=\"{Ns}\">{string.Concat(SHA1.Create().ComputeHash(document.Value).Select(b => b.ToString("x2")))}</h:SHA1>";
            return SoapListener.Mtom($"<DownloadResponse xmlns=\"{Ns}\"><FileContent>{SoapListener.XopInclude}</FileContent></DownloadResponse>", h, document.Value);
        }

        public OperationResponse Logout(AuthLogoutRequest data) => new OperationResponse();
        public OperationResponse ThreadStop(ThreadEndRequest data) => new OperationResponse();
        public Task<AuthCryptoInitResponse> CryptoInitAsync(AuthCryptoInitRequest data) => throw new NotSupportedException();
        public Task<AuthLoginResponse> LoginAsync(AuthLoginRequest data) => throw new NotSupportedException();
        public Task<OperationResponse> LogoutAsync(AuthLogoutRequest data) => throw new NotSupportedException();
        public Task<OperationResponse> ThreadStopAsync(ThreadEndRequest data) => throw new NotSupportedException();

        public void Dispose()
        {
            auth.Dispose();
            docs.Dispose();
        }
    }
}
