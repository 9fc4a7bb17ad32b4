using System;
using System.IO;
using System.Linq;
using System.Security.Cryptography;
using System.Text;
using System.Collections.Generic;
using DRAROLIX;
using ValroVex.EDM;
using Xunit;

namespace Soap.Tests
{
    public class ArchiviaTests
    {
        private static string Sha1(string s) =>
            string.Concat(SHA1.Create().ComputeHash(Encoding.UTF8.GetBytes(s)).Select(b => b.ToString("x2")));

        // The digest chain as the server rebuilds it: sha1(user + ip + SHA1(user + sha1(pwd)) + sid).
        private static string Digest(string user, string pwd, string ip, string sid) =>
            Sha1(user.ToLower() + ip + Sha1(user.ToLower() + Sha1(pwd)).ToUpper() + sid);

        private static ArchiviaServices Archive()
        {
            var archive = new ArchiviaServices("Mario", "PwD") { ClientAddress = "10.1.1.1" };
            archive.Documents[42] = new KeyValuePair<string, byte[]>("../server/doc.pdf", Encoding.UTF8.GetBytes("document 42"));
            return archive;
        }

        private static LoginResponseDTO Login(CGCLS_ARCHPLUSWS c, string user, string sid)
        {
            var req = new LoginRequestDTO { userID = user, sid = sid, dbSerial = "DB9" };
            var resp = new LoginResponseDTO();
            c.Login(ref req, ref resp);
            return resp;
        }

        [Fact]
        public void CryptoInit_ReadsSidIpAndKey()
        {
            using (var archive = Archive())
            {
                var c = new CGCLS_ARCHPLUSWS { EndPointAuth = archive.AuthAddress };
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
            using (var archive = Archive())
            {
                var c = new CGCLS_ARCHPLUSWS { EndPointAuth = archive.AuthAddress, Password = "PwD", Ip = "10.1.1.1" };
                var init = new CryptoInitRequestDTO();
                var session = new CryptoInitResponseDTO();
                c.CryptoInit(ref init, ref session);
                var resp = Login(c, "Mario", session.sid);
                Assert.Equal("", resp.error);
                Assert.Equal(32, resp.token.Length);
                Assert.Equal(DateTime.Today.AddDays(1), resp.tokenExpireTime);
                Assert.Equal("DB9", archive.LastLogin.DbSerial);
                Assert.Equal(Digest("Mario", "PwD", "10.1.1.1", session.sid), archive.LastLogin.Digest);
            }
        }

        [Fact]
        public void Login_FaultAnswerEndsAsErrorText()
        {
            using (var archive = Archive())
            {
                var c = new CGCLS_ARCHPLUSWS { EndPointAuth = archive.AuthAddress, Password = "wrong", Ip = "10.1.1.1" };
                var init = new CryptoInitRequestDTO();
                var session = new CryptoInitResponseDTO();
                c.CryptoInit(ref init, ref session);
                var resp = Login(c, "Mario", session.sid);
                Assert.Contains("FaultException", resp.error);
                Assert.Null(resp.token);
            }
        }

        [Fact]
        public void DownloadDoc_WritesFileNamePartIntoDestFolder()
        {
            var dir = Path.Combine(Path.GetTempPath(), "arch" + Guid.NewGuid().ToString("N")) + Path.DirectorySeparatorChar;
            Directory.CreateDirectory(dir);
            using (var archive = Archive())
            {
                var c = new CGCLS_ARCHPLUSWS { EndPointAuth = archive.AuthAddress, EndPointDocs = archive.DocsAddress, FileDestPath = dir, Password = "PwD", Ip = "10.1.1.1" };
                var init = new CryptoInitRequestDTO();
                var session = new CryptoInitResponseDTO();
                c.CryptoInit(ref init, ref session);
                var req = new DownloadDocRequestDTO { sid = session.sid, token = Login(c, "Mario", session.sid).token, sysRecord = 42, sysSeriale = "A7", fileIndex = "x", fileType = "y" };
                var resp = new DownloadDocResponseDTO();
                c.DownloadDoc(ref req, ref resp);
                Assert.Equal("", resp.error);
                Assert.Equal("doc.pdf", resp.fileName);
                Assert.Equal("document 42", File.ReadAllText(dir + "doc.pdf"));
                Assert.Contains("<FileIndex>File</FileIndex><FileType>Main</FileType><SID>S1</SID><SysRecord>42</SysRecord>", archive.LastDocsRequest);
            }
        }

        [Fact]
        public void LoginAndDownload_RunsAllThreeSteps()
        {
            var dir = Path.Combine(Path.GetTempPath(), "arch" + Guid.NewGuid().ToString("N")) + Path.DirectorySeparatorChar;
            Directory.CreateDirectory(dir);
            using (var archive = Archive())
            {
                var req = new LoginAndDownloadRequestDTO
                {
                    username = "Mario", password = "PwD", dbSerial = "D", fileDestPath = dir,
                    sysRecord = 42, sysSeriale = "Z", endPointAuth = archive.AuthAddress, endPointDocs = archive.DocsAddress
                };
                var resp = new LoginAndDownloadResponseDTO();
                new CGCLS_ARCHPLUSWS().LoginAndDownload(ref req, ref resp);
                Assert.Equal("", resp.error);
                Assert.Equal("doc.pdf", resp.fileName);
                Assert.Contains("<SID>S1</SID>", archive.LastDocsRequest);
                Assert.Equal("document 42", File.ReadAllText(dir + "doc.pdf"));
            }
        }

        [Fact]
        public void LoginAndDownload_FailedLoginGivesTheLoginError()
        {
            using (var archive = Archive())
            {
                var req = new LoginAndDownloadRequestDTO { username = "Mario", password = "wrong", sysRecord = 42, fileDestPath = Path.GetTempPath(), endPointAuth = archive.AuthAddress, endPointDocs = archive.DocsAddress };
                var resp = new LoginAndDownloadResponseDTO();
                new CGCLS_ARCHPLUSWS().LoginAndDownload(ref req, ref resp);
                Assert.Contains("bad digest for Mario", resp.error);
                Assert.Null(resp.fileName);
            }
        }
    }
}
