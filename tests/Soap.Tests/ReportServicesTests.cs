using System;
using System.Linq;
using System.Text;
using FWBO_REPORTSERVICES;
using Xunit;

namespace Soap.Tests
{
    public class ReportServicesTests
    {
        private const string Ns = "http://www.solradex.com/rs";

        /// <summary>A fake "rs" service: answers each operation (by SOAPAction) with the result XML built by the test.</summary>
        private static SoapListener Service(Func<string, string, string> result) => new SoapListener((action, body) =>
        {
            var op = action.Trim('"');
            return SoapListener.Envelope($"<{op}Response xmlns=\"{Ns}\"><result>{result(op, body)}</result></{op}Response>");
        });

        private static CLSFW_REPORTSERVICES Client(SoapListener s)
        {
            var c = new CLSFW_REPORTSERVICES();
            c.Initialize("TKN", s.Address);
            return c;
        }

        [Fact]
        public void Server_Info_ReadsLicenceDataAndSendsToken()
        {
            using (var s = Service((op, body) => "<retcod>0</retcod><message>ok</message><info><licenseType>Commercial</licenseType><features>Fusion</features>" +
                                                  "<editionName>PRO</editionName><edition>P</edition><version>7.5</version><build>20190101</build><expiration>2031-12-31</expiration></info>"))
            {
                var r = Client(s).Server_Info();
                Assert.Equal(0, r.retcod);
                Assert.Equal("Commercial", r.info.licenseType);
                Assert.Equal("7.5", r.info.version);
                Assert.Equal("2031-12-31", r.info.expiration);
                Assert.Equal("\"server_info\"", s.Actions.Single());
                Assert.Equal("TKN", s.Headers.Single()["X-TS-TOKEN"]);
            }
        }

        [Fact]
        public void MessageOperations_SendTheirArgumentsAndReturnRetcod()
        {
            using (var s = Service((op, body) => $"<retcod>{(op == "delete_resource" ? 3 : 0)}</retcod><message>{op}</message>"))
            {
                var c = Client(s);
                var r = c.Crea_Datasource_Procedura(12, "/reports", "ds12");
                Assert.Equal("crea_datasource_procedura", r.message);
                Assert.Contains("<id_proc>12</id_proc><pathToFolder>/reports</pathToFolder><name>ds12</name>", s.LastRequest);

                r = c.Upload_Datasource("/ds", "n", "d", "jdbc:x");
                Assert.Equal("upload_datasource", r.message);
                Assert.Contains("<dts_username>None</dts_username><dts_password>None</dts_password>", s.LastRequest);

                r = c.Delete_Resource("/reports/old");
                Assert.Equal(3, r.retcod);
                Assert.Contains("<resourcePath>/reports/old</resourcePath>", s.LastRequest);
            }
        }

        [Fact]
        public void Uploads_SendBase64FileDataAsBytes()
        {
            var data = Convert.ToBase64String(Encoding.UTF8.GetBytes("<jasperReport/>"));
            using (var s = Service((op, body) => "<retcod>0</retcod><message>" + op + "</message>"))
            {
                var c = Client(s);
                Assert.Equal("upload_report_unit", c.Upload_Report_Unit("/r", data, "rep", "desc", "/ds/main", "true", "false").message);
                Assert.Contains("<fileData>" + data + "</fileData><name>rep</name><description>desc</description><datasourceName>/ds/main</datasourceName>", s.LastRequest);
                Assert.Equal("upload_resource", c.Upload_Resource("/r", data, "img", "d", "img", "true", "true").message);
                Assert.Contains("<fileType>img</fileType>", s.LastRequest);
                var bad = c.Upload_Resource("/r", "not base64!", "img", "d", "img", "true", "true");
                Assert.Equal(-1, bad.retcod);
                Assert.Equal(2, s.Requests.Count);
            }
        }

        [Fact]
        public void GetResources_MapFolderFileAndDataSource()
        {
            const string common = "<version>2</version><permissionMask>1</permissionMask><creationDate>c</creationDate><updateDate>u</updateDate><label>L</label><description>D</description><uri>/x</uri>";
            using (var s = Service((op, body) =>
                op == "get_folder_resource" ? $"<retcod>0</retcod><message/><folder>{common}</folder>" :
                op == "get_file_resource" ? $"<retcod>0</retcod><message/><file>{common}<type>jrxml</type></file>" :
                $"<retcod>0</retcod><message/><jdbcDataSource>{common}<connectionUrl>jdbc:pg</connectionUrl><driverClass>org.Driver</driverClass><username>sa</username></jdbcDataSource>"))
            {
                var c = Client(s);
                var folder = c.Get_Folder_Resource("/x").folder;
                Assert.Equal(2, folder.version);
                Assert.Equal("/x", folder.uri);
                var file = c.Get_File_Resource("/x").file;
                Assert.Equal("jrxml", file.type);
                Assert.Equal("L", file.label);
                var ds = c.Get_Jdbc_Datasource("/x").jdbcDataSource;
                Assert.Equal("jdbc:pg", ds.connectionUrl);
                Assert.Equal("sa", ds.username);
            }
        }

        [Fact]
        public void FaultAnswer_GivesRetcodMinusOneAndMessage()
        {
            using (var s = new SoapListener((a, b) => SoapListener.Fault("Resource not found")))
            {
                var c = Client(s);
                var r = c.Get_Folder_Resource("/missing");
                Assert.Equal(-1, r.retcod);
                Assert.Contains("Resource not found", r.message);
                Assert.Null(r.folder);
            }
        }

        [Fact]
        public void Calls_BeforeInitialize_ReturnAnError()
        {
            var r = new CLSFW_REPORTSERVICES().Server_Info();
            Assert.Equal(-1, r.retcod);
        }
    }
}
