using System.Collections.Generic;
using System.Linq;
using LocalServices;
using Newtonsoft.Json.Linq;
using SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import;
using WMSSynch;
using Xunit;

namespace Wms.Tests
{
    public class WMSSynchTests
    {
        private static SynchSettings Settings(string url) => new SynchSettings
        {
            ConnectionString = "Data Source=127.0.0.1,1;Initial Catalog=ERP;User ID=u;Password=p;Connect Timeout=2",
            CompanyCode = 1, WmsBaseUrl = url, WmsEnvironment = "ENV1", WmsUser = "user", WmsPassword = "pwd", WmsApplicationUser = "admin",
        };

        [Fact]
        public void RoundLoadsEveryPlugAndGoesOnWhenTheErpIsUnreachable()
        {
            using (var wms = new LocalServer(r => Reply.Json("{\"ResultList\":[]}")))
            {
                var engine = new SynchEngine(Settings(wms.BaseUrl + "/"));
                var plugs = engine.LoadPlugs();
                Assert.Equal(19, plugs.Count);
                Assert.Equal("/api/v1/ENV1/LO/PartCO/import?user=admin", plugs[12].GetSendQueryString("ENV1", "admin"));
                Assert.Equal(19, engine.RunRound());
                Assert.Empty(wms.Requests);
            }
        }

        [Fact]
        public void FullRoundSendsEachValueOfALotFeature()
        {
            using (var db = new Wfo.Tests.FakeSqlServer())
            using (var wms = new LocalServer(r => Reply.Json("{\"ResultList\":[]}")))
            {
                // two values of element 3 of lot L01: the codes differ only in the feature code
                db.Answer("MG4P_LOTTRALIM", new object[] { "WM99_ITEMCODE" }, new object[] { "A1|OPT|L01|3|RED|" }, new object[] { "A1|OPT|L01|3|BLUE|" });
                // a lookup that does not filter on the feature code finds both rows, RED first
                db.Answer("MG4I_PARAMTRALIM", s => !s.Parameters.ContainsKey("featureCode") || (string)s["featureCode"] == "RED",
                    new object[] { "MG4I_DESCR", "MG4P_CODLOTTO_MG4G", "MG4P_CODART_MG66", "MG4P_OPZIONE_MG5E", "VALORE" },
                    new object[] { "Colour", "L01", "A1", "OPT", "RED" }, new object[] { "Colour", "L01", "A1", "OPT", "BLUE" });
                db.Answer("MG4I_PARAMTRALIM", s => s.Parameters.ContainsKey("featureCode") && (string)s["featureCode"] == "BLUE",
                    new object[] { "MG4I_DESCR", "MG4P_CODLOTTO_MG4G", "MG4P_CODART_MG66", "MG4P_OPZIONE_MG5E", "VALORE" },
                    new object[] { "Colour", "L01", "A1", "OPT", "BLUE" });
                var settings = Settings(wms.BaseUrl + "/");
                settings.ConnectionString = db.ConnectionString;
                settings.FullSynch = true;

                new SynchEngine(settings).RunRound();

                var list = JObject.Parse(wms.Single("POST /api/v1/ENV1/LO/FeatureHistoryCH/import").Body)["ImportList"];
                Assert.Equal(new[] { "RED", "BLUE" }, list.Select(x => (string)x["Value"]));
            }
        }

        [Fact]
        public void ImportListIsPostedAndRefusedRowsAreReturned()
        {
            int status = 200;
            using (var wms = new LocalServer(r => Reply.Json("{\"ResultList\":[{\"ObjectKey\":\"ART|RED\",\"OperationResult\":20,\"Message\":\"unknown\"}]}", status)))
            {
                var engine = new SynchEngine(Settings(wms.BaseUrl + "/"));
                var dto = new PartCOImportDTO(ImportOperationType.Write, 1, "ART", "RED", "Red", null, null, null);
                var results = engine.Send("/api/v1/ENV1/LO/PartCO/import?user=admin", new List<BaseImportDTO> { dto });
                var r = wms.Single("POST /api/v1/ENV1/LO/PartCO/import");
                Assert.Equal("Basic dXNlcjpwd2Q=", r.Headers["Authorization"]);
                Assert.Equal("RED", (string)JObject.Parse(r.Body)["ImportList"][0]["Config"]);
                Assert.Equal("unknown", results.ResultList[0].Message);

                status = 500;
                Assert.ThrowsAny<System.Exception>(() => engine.Send("/api/v1/ENV1/LO/PartCO/import?user=admin", new List<BaseImportDTO> { dto }));
            }
        }
    }
}
