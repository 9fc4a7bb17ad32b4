using System;
using System.IO;
using System.Linq;
using System.Net;
using System.Reflection;
using System.Runtime.Serialization;
using SolraDex.Alyante.GDPR;
using SolraDex.Alyante.GDPR.IO.Swagger.Client;
using SolraDex.Alyante.GDPR.IO.Swagger.Model;
using LogRows = SolraDex.Alyante.GDPR.IO.Swagger.Model.LogPrivacy;
using SolraDex.Alyante.Security;
using Xunit;

namespace Gdpr.Tests
{
    // 088 LogPrivacy: the database steps need SQL Server, which is not here; the send step runs from a
    // LogPrivacyLib as its constructor leaves it after reading the test URL (FW95_SETTINGS AGYOLOG_URL).
    // One class: the proxy test writes ProxyConfig.xml into the working folder, which the send test must not see.
    public class LogPrivacyTests
    {
        private const BindingFlags Any = BindingFlags.Instance | BindingFlags.NonPublic;

        private static LogPrivacyLib LibFor(string testUrl)
        {
            var lib = (LogPrivacyLib)FormatterServices.GetUninitializedObject(typeof(LogPrivacyLib));
            typeof(LogPrivacyLib).GetField("_isProductionMode", Any).SetValue(lib, false);
            typeof(LogPrivacyLib).GetField("_testUrl", Any).SetValue(lib, testUrl);
            typeof(LogPrivacyLib).GetField("_server", Any).SetValue(lib, "SRV01");
            typeof(LogPrivacyLib).GetField("_database", Any).SetValue(lib, "AZIENDA");
            var settings = typeof(LogPrivacyLib).GetField("_GDPRSettings", Any);
            settings.SetValue(lib, Activator.CreateInstance(settings.FieldType, "IMP1", "AZ1", "INST1", "HASH0", "UUID-INST"));
            return lib;
        }

        private static LogRows Rows()
        {
            var log = new LogRows();
            log.Add(new Data { RowID = 0, SolradexID = "TS1", LocalUser = "mario", _Client = "PC1", TimeStamp = new DateTime(2024, 3, 5, 10, 0, 0, DateTimeKind.Utc),
                Mode = Data.ModeEnum.Backoffice, Application = "CG", Function = "Anagrafiche", Action = Data.ActionEnum.Exec, Operation = Data.OperationEnum.Read, Message = "lettura" });
            return log;
        }

        private static ApiResponse<Success> SendLog(LogPrivacyLib lib, LogRows rows)
        {
            try
            {
                return (ApiResponse<Success>)typeof(LogPrivacyLib).GetMethod("SendLog", Any).Invoke(lib, new object[] { rows });
            }
            catch (TargetInvocationException ex)
            {
                throw ex.InnerException;
            }
        }

        [Fact]
        public void SendLog_PostsTheRowsAsXmlWithTheInstallationHeaders()
        {
            using (var srv = new LocalServer(r => LocalServer.Reply(200, "application/json", "{\"uuid\":\"LOG-42\"}")))
            {
                var result = SendLog(LibFor(srv.BaseUrl), Rows());

                Assert.Equal(200, result.StatusCode);
                Assert.Equal("LOG-42", result.Data.Uuid);
                var req = srv.Requests.Single();
                Assert.Equal("POST", req.Method);
                Assert.Equal("/api/v1/log", req.Path);
                Assert.StartsWith("application/xml", req.Headers["Content-Type"]);
                Assert.Equal("BELNERIX", req.Headers["X-Products"]);
                Assert.Equal("INST1", req.Headers["TSID-Installation-Code"]);
                Assert.Equal("IMP1", req.Headers["TSID-Environment-Code"]);
                Assert.Equal("AZ1", req.Headers["TSID-Company-Code"]);
                Assert.Equal("SRV01/AZIENDA", req.Headers["X-Tenant"]);
                Assert.Equal("UUID-INST", req.Headers["X-System-Installation"]);
                Assert.Equal(Environment.MachineName, req.Headers["X-Hostname"]);
                Assert.Contains("<SolradexID>TS1</SolradexID>", req.Body);
                Assert.Contains("<Mode>Backoffice</Mode>", req.Body);
                Assert.Contains("<Operation>Read</Operation>", req.Body);
            }
        }

        [Fact]
        public void SendLog_ServiceError_ThrowsApiExceptionThatExecuteRecords()
        {
            using (var srv = new LocalServer(r => LocalServer.Reply(500, "text/plain", "storage down")))
            {
                var ex = Assert.Throws<ApiException>(() => SendLog(LibFor(srv.BaseUrl), Rows()));
                Assert.Equal(500, ex.ErrorCode);
            }
        }

        [Fact]
        public void ApiConfiguration_ReadsTheProxyFileAndDecryptsItsPassword()
        {
            var file = Path.Combine(Environment.CurrentDirectory, "ProxyConfig.xml");
            File.WriteAllText(file, "<proxyconfig><type>CURLPROXY_HTTP</type><url>http://127.0.0.1</url><port>3128</port>"
                + "<user>proxyuser</user><pwd>" + WebUtility.HtmlEncode(new PasswordStorage().XOREncrypt("pr0xy!")) + "</pwd></proxyconfig>");
            try
            {
                var lib = LibFor("http://127.0.0.1:1/api/v1");
                var config = (Configuration)typeof(LogPrivacyLib).GetMethod("GetApiConfiguration", Any).Invoke(lib, null);

                var proxy = Assert.IsType<WebProxy>(config.ApiClient.RestClient.Proxy);
                Assert.Equal(new Uri("http://127.0.0.1:3128/"), proxy.Address);
                var credential = (NetworkCredential)proxy.Credentials;
                Assert.Equal("proxyuser", credential.UserName);
                Assert.Equal("pr0xy!", credential.Password);
                Assert.Equal("http://127.0.0.1:1/api/v1", config.BasePath);
            }
            finally
            {
                File.Delete(file);
            }
        }
    }
}
