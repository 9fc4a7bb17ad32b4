using System;
using System.Linq;
using System.Text;
using System.Xml.Linq;
using Newtonsoft.Json.Linq;
using SolraDex.FenriVia.WFO.Client;
using Xunit;

namespace Wfo.Tests
{
    /// <summary>
    /// The menu that InstallaFlussi uploads with the flows stays well-formed XML whatever the flow's
    /// name holds.
    /// </summary>
    public class WFOClientMenuTests
    {
        [Fact]
        public void InstallaFlussi_FlowNameWithAmpersand_UploadsAWellFormedMenu()
        {
            using (var db = new FakeSqlServer())
            using (var wfo = new FakeWfo { Handler = r => Tuple.Create(200, r.Path == "/auth/login" ? "{\"token\":\"T1\"}" : "[\"0\"]") })
            {
                BackWorkerTests.Services(db, wfo);
                var client = new WFOClient();
                Assert.True(client.Initialize(db.ConnectionString + ";Application Name=Alyante", 1, "mario"));
                db.Answer("FROM FW8K_FLUSSIWFO",
                    new object[] { "FW8K_ID:Int32", "FW8K_NOME", "FW8K_CODE", "FW8K_FLGPRS:Int32", "FW8K_STATE:Byte" },
                    new object[] { 3, "Ordini & resi", "<definitions/>", 0, (byte)0 });

                Assert.True(client.InstallaFlussi());

                var files = JObject.Parse(wfo.Requests.Single(r => r.Path == "/ts/wfo_installaFlussi").Body)["files"];
                var menu = XDocument.Parse(Encoding.UTF8.GetString(Convert.FromBase64String((string)files[1]["data"])));
                var item = menu.Descendants().Single(e => (string)e.Attribute("code") == "flussi_wfo.flusso_3");
                Assert.Equal("LT('Ordini & resi')", item.Elements().First(e => e.Name.LocalName == "description").Value);
            }
        }
    }
}
