using System;
using System.IO;
using System.Linq;
using System.Security.Cryptography;
using System.ServiceModel;
using System.Text;
using System.Threading.Tasks;
using ArchiviaWS.V1;
using DRAROLIX;
using ValroVex.EDM;
using Xunit;

namespace Soap.Tests
{
    [ServiceBehavior(InstanceContextMode = InstanceContextMode.Single)]
    public class FakeArchiviaAuth : IAuth
    {
        public string ExpectedDigest;
        public AuthLoginRequest LastLogin;

        public AuthCryptoInitResponse CryptoInit(AuthCryptoInitRequest data) =>
            new AuthCryptoInitResponse { SID = "S1", IPAddress = "10.1.1.1", PublicKey = "K" + data.CryptoType, Error = "" };
        public AuthLoginResponse Login(AuthLoginRequest data)
        {
            LastLogin = data;
            if (data.Digest != ExpectedDigest)
                throw new FaultException("bad digest");
            return new AuthLoginResponse { Token = "TOK", TokenExpireTime = new DateTime(2030, 1, 2), Error = "" };
        }
        public OperationResponse Logout(AuthLogoutRequest data) => new OperationResponse();
        public OperationResponse ThreadStop(ThreadEndRequest data) => new OperationResponse();
        public Task<AuthCryptoInitResponse> CryptoInitAsync(AuthCryptoInitRequest data) => throw new NotSupportedException();
        public Task<AuthLoginResponse> LoginAsync(AuthLoginRequest data) => throw new NotSupportedException();
        public Task<OperationResponse> LogoutAsync(AuthLogoutRequest data) => throw new NotSupportedException();
        public Task<OperationResponse> ThreadStopAsync(ThreadEndRequest data) => throw new NotSupportedException();
    }

    /// <summary>The document service answers MTOM, which Mono's ServiceHost can't read, so it is an HttpListener.</summary>
    public static class FakeArchiviaDocs
    {
        private const string Ns = "http://solradex.com/ArchiviaWS/V1";

        public static SoapListener Start(string path = "docs") => new SoapListener((action, body) =>
        {
            var req = System.Xml.Linq.XElement.Parse(body.Substring(body.IndexOf("<s:Envelope"), body.IndexOf("</s:Envelope>") - body.IndexOf("<s:Envelope") + 13));
            System.Xml.Linq.XNamespace ns = Ns;
            var dr = req.Descendants(ns + "DownloadRequest").Single();
            if ((string)dr.Element(ns + "Token") != "TOK")
                return SoapListener.Fault("invalid token");
            var bytes = Encoding.UTF8.GetBytes("document " + (string)dr.Element(ns + "SysRecord") + "/" + (string)dr.Element(ns + "SysSeriale"));
            var h = $"<h:FileName xmlns:h=\"{Ns}\">../server/doc.pdf</h:FileName><h:FileSize xmlns:h=\"{Ns}\">{bytes.Length}</h:FileSize><h:SHA1 xmlns:h=\"{Ns}\">x</h:SHA1>";
            return SoapListener.Mtom($"<DownloadResponse xmlns=\"{Ns}\"><FileContent>{SoapListener.XopInclude}</FileContent></DownloadResponse>", h, bytes);
        }, path);
    }

    public class ArchiviaTests
    {
        private static string Sha1(string s) =>
            string.Concat(SHA1.Create().ComputeHash(Encoding.UTF8.GetBytes(s)).Select(b => b.ToString("x2")));

        // The digest chain as the server rebuilds it: sha1(user + ip + SHA1(user + sha1(pwd)) + sid).
        private static string Digest(string user, string pwd, string ip, string sid) =>
            Sha1(user.ToLower() + ip + Sha1(user.ToLower() + Sha1(pwd)).ToUpper() + sid);

        private static BasicHttpBinding AuthBinding() => new BasicHttpBinding { TransferMode = TransferMode.Streamed };

        [Fact]
        public void CryptoInit_ReadsSidIpAndKey()
        {
            using (var host = new SoapHost(new FakeArchiviaAuth(), typeof(IAuth), AuthBinding()))
            {
                var c = new CGCLS_ARCHPLUSWS { EndPointAuth = host.Address };
                var req = new CryptoInitRequestDTO { cryptoType = 3 };
                var resp = new CryptoInitResponseDTO();
                c.CryptoInit(ref req, ref resp);
                Assert.Equal("", resp.error);
                Assert.Equal("S1", resp.sid);
                Assert.Equal("10.1.1.1", resp.ipAddress);
                Assert.Equal("K3", resp.publicKey);
            }
        }

        [Fact]
        public void Login_SendsDigestChainAndReturnsToken()
        {
            var auth = new FakeArchiviaAuth { ExpectedDigest = Digest("Mario", "PwD", "10.1.1.1", "S1") };
            using (var host = new SoapHost(auth, typeof(IAuth), AuthBinding()))
            {
                var c = new CGCLS_ARCHPLUSWS { EndPointAuth = host.Address, Password = "PwD", Ip = "10.1.1.1" };
                var req = new LoginRequestDTO { userID = "Mario", sid = "S1", dbSerial = "DB9" };
                var resp = new LoginResponseDTO();
                c.Login(ref req, ref resp);
                Assert.Equal("", resp.error);
                Assert.Equal("TOK", resp.token);
                Assert.Equal(new DateTime(2030, 1, 2), resp.tokenExpireTime);
                Assert.Equal("DB9", auth.LastLogin.DbSerial);
                Assert.Equal(auth.ExpectedDigest, req.digest);
            }
        }

        [Fact]
        public void Login_FaultAnswerEndsAsErrorText()
        {
            var auth = new FakeArchiviaAuth { ExpectedDigest = Digest("Mario", "right", "", "S1") };
            using (var host = new SoapHost(auth, typeof(IAuth), AuthBinding()))
            {
                var c = new CGCLS_ARCHPLUSWS { EndPointAuth = host.Address, Password = "wrong" };
                var req = new LoginRequestDTO { userID = "Mario", sid = "S1" };
                var resp = new LoginResponseDTO();
                c.Login(ref req, ref resp);
                Assert.Contains("FaultException", resp.error);
                Assert.Null(resp.token);
            }
        }

        [Fact]
        public void DownloadDoc_WritesFileNamePartIntoDestFolder()
        {
            var dir = Path.Combine(Path.GetTempPath(), "arch" + Guid.NewGuid().ToString("N")) + Path.DirectorySeparatorChar;
            Directory.CreateDirectory(dir);
            using (var host = FakeArchiviaDocs.Start())
            {
                var c = new CGCLS_ARCHPLUSWS { EndPointDocs = host.Address, FileDestPath = dir };
                var req = new DownloadDocRequestDTO { sid = "S1", token = "TOK", sysRecord = 42, sysSeriale = "A7", fileIndex = "x", fileType = "y" };
                var resp = new DownloadDocResponseDTO();
                c.DownloadDoc(ref req, ref resp);
                Assert.Equal("", resp.error);
                Assert.Equal("doc.pdf", resp.fileName);
                Assert.Equal("document 42/A7", File.ReadAllText(dir + "doc.pdf"));
                Assert.Contains("<FileIndex>File</FileIndex><FileType>Main</FileType><SID>S1</SID><SysRecord>42</SysRecord>", host.LastRequest);
            }
        }

        [Fact]
        public void LoginAndDownload_RunsAllThreeSteps()
        {
            var auth = new FakeArchiviaAuth { ExpectedDigest = Digest("u", "p", "10.1.1.1", "S1") };
            var dir = Path.Combine(Path.GetTempPath(), "arch" + Guid.NewGuid().ToString("N")) + Path.DirectorySeparatorChar;
            Directory.CreateDirectory(dir);
            using (var ha = new SoapHost(auth, typeof(IAuth), AuthBinding(), "auth"))
            using (var hd = FakeArchiviaDocs.Start())
            {
                var req = new LoginAndDownloadRequestDTO
                {
                    username = "u", password = "p", dbSerial = "D", fileDestPath = dir,
                    sysRecord = 5, sysSeriale = "Z", endPointAuth = ha.Address, endPointDocs = hd.Address
                };
                var resp = new LoginAndDownloadResponseDTO();
                new CGCLS_ARCHPLUSWS().LoginAndDownload(ref req, ref resp);
                Assert.Equal("", resp.error);
                Assert.Equal("doc.pdf", resp.fileName);
                Assert.Contains("<SID>S1</SID>", hd.LastRequest);
                Assert.Equal("document 5/Z", File.ReadAllText(dir + "doc.pdf"));
            }
        }

        [Fact]
        public void LoginAndDownload_FailedDownloadGivesGenericError()
        {
            var auth = new FakeArchiviaAuth { ExpectedDigest = "never" };
            using (var ha = new SoapHost(auth, typeof(IAuth), AuthBinding(), "auth"))
            using (var hd = FakeArchiviaDocs.Start())
            {
                var req = new LoginAndDownloadRequestDTO { username = "u", password = "p", fileDestPath = Path.GetTempPath(), endPointAuth = ha.Address, endPointDocs = hd.Address };
                var resp = new LoginAndDownloadResponseDTO();
                new CGCLS_ARCHPLUSWS().LoginAndDownload(ref req, ref resp);
                Assert.Contains("Download Doc Error", resp.error);
                Assert.Null(resp.fileName);
            }
        }
    }
}
