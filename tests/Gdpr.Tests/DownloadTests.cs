using System;
using System.Collections.Concurrent;
using System.IO;
using System.Linq;
using SolraDex.Alyante.GDPR.Downloader;
using SolraDex.Alyante.GDPR.IO.Swagger.Api;
using SolraDex.Alyante.GDPR.IO.Swagger.Client;
using Wfo.Tests;
using Xunit;

namespace Gdpr.Tests
{
    // 087 LogDownload reads a sent log back through 089's DownloadApi; its database (SQL Server) is not here.
    public class DownloadTests
    {
        private static Configuration ConfigFor(LocalServer srv)
        {
            return new Configuration(new ConcurrentDictionary<string, string>(), new ConcurrentDictionary<string, string>(),
                new ConcurrentDictionary<string, string>(), srv.BaseUrl);
        }

        [Fact]
        public void DownloadApi_ReturnsTheLogText_ForTheCallOfLogDownload()
        {
            using (var srv = new LocalServer(r => r.Path == "/api/v1/log/U-1"
                ? LocalServer.Reply(200, "application/xml", "<LogPrivacy><Data><Message>m</Message></Data></LogPrivacy>")
                : LocalServer.Reply(404, "text/plain", "no")))
            {
                // as LogDownload.DownloadLog calls it: end date without leading zeros, xml format, VAT code as key
                var column = new DownloadApi(ConfigFor(srv)).GetLogByUUIDWithHttpInfo("U-1", new DateTime(2024, 3, 5).ToString("yyyy-M-d"), "xml", "IT01234567890");

                Assert.Equal(200, column.StatusCode);
                Assert.Equal("<LogPrivacy><Data><Message>m</Message></Data></LogPrivacy>", (string)column.Data);
                var req = srv.Requests.Single();
                Assert.Equal("GET", req.Method);
                Assert.Equal("2024-3-5", req.Query["date"]);
                Assert.Equal("xml", req.Query["format"]);
                Assert.Equal("IT01234567890", req.Headers["X-Private-Key"]);
            }
        }

        [Fact]
        public void DownloadApi_ErrorStatus_ThrowsApiExceptionWithTheCode()
        {
            using (var srv = new LocalServer(r => LocalServer.Reply(404, "text/plain", "log not found")))
            {
                var ex = Assert.Throws<ApiException>(() => new DownloadApi(ConfigFor(srv)).GetLogByUUIDWithHttpInfo("U-2", "2024-3-5", "xml", ""));
                Assert.Equal(404, ex.ErrorCode);
                Assert.Contains("log not found", ex.Message);
            }
        }

        [Fact]
        public void DownloadApi_MissingUuid_ThrowsBeforeCalling()
        {
            var ex = Assert.Throws<ApiException>(() => new DownloadApi(new Configuration()).GetLogByUUIDWithHttpInfo(null, "2024-3-5", "xml", ""));
            Assert.Equal(400, ex.ErrorCode);
        }

        [Fact]
        public void LogDownload_ReadsTheSentLogFromTheLogStorageAddressOfTheCompanyDatabase()
        {
            var path = Path.Combine(Path.GetTempPath(), "gdpr-download-" + Guid.NewGuid() + ".xml");
            using (var db = new FakeSqlServer())
            using (var srv = new LocalServer(r => r.Path == "/api/v1/log/U-7"
                ? LocalServer.Reply(200, "application/xml", "<LogPrivacy><Date>" + r.Query["date"] + "</Date></LogPrivacy>")
                : LocalServer.Reply(404, "text/plain", "no")))
            {
                // FW95 AGYOLOG_URL points the download at this machine, as it points LogPrivacy (088)
                db.Answer("AGYOLOG_URL", new object[] { "FW95_VALORE" }, new object[] { srv.BaseUrl });
                db.Answer("FW62_CLIENTI", new object[] { "FW62_RAGSOC", "FW62_PIVACODFISC" }, new object[] { "Rossi srl", "IT01234567890" });
                db.Answer("FW5Z_LPSENT", new object[] { "FW5Z_END:DateTime" }, new object[] { new DateTime(2024, 3, 5, 10, 0, 0) });
                var download = new LogDownload();
                download.Init(db.ConnectionString, "LogDownload", "127.0.0.1", "DITTA1");

                Assert.True(download.Execute("U-7", path), download.ErrDesc);
                Assert.Equal("<LogPrivacy><Date>2024-3-5</Date></LogPrivacy>", File.ReadAllText(path));
                Assert.Equal("IT01234567890", srv.Requests.Single().Headers["X-Private-Key"]);
                Assert.Equal("U-7", db.Executed("FW5Z_LPSENT").Single()["Uuid"]);
            }
            File.Delete(path);
        }

        [Fact]
        public void LogDownload_WithoutDatabase_ReportsTheErrorAndWritesNothing()
        {
            var path = Path.Combine(Path.GetTempPath(), "gdpr-download-" + Guid.NewGuid() + ".xml");
            var download = new LogDownload();
            // nothing listens there: Init fails quietly, as the COM caller expects
            download.Init("Server=127.0.0.1," + LocalServer.FreeTcpPort() + ";Database=GDPR;User Id=sa;Password=x;Connect Timeout=2", "LogDownload", "127.0.0.1", "GDPR");

            Assert.False(download.Execute("U-1", path));
            Assert.False(string.IsNullOrEmpty(download.ErrDesc));
            Assert.False(File.Exists(path));
        }
    }
}
