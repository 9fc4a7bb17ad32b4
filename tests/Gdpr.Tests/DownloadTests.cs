using System;
using System.Collections.Concurrent;
using System.IO;
using System.Linq;
using SolraDex.Alyante.GDPR.Downloader;
using SolraDex.Alyante.GDPR.IO.Swagger.Api;
using SolraDex.Alyante.GDPR.IO.Swagger.Client;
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
