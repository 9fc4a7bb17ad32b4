using System;
using System.IO;
using Newtonsoft.Json.Linq;
using PELTEVIK;
using PELTEVIK.Models.ComInteropDTO;
using Xunit;

namespace Wms.Tests
{
    public class CWSCallerTests : IDisposable
    {
        private readonly FakeWms _wms = new FakeWms();
        private readonly CWSCaller _caller = new CWSCaller();

        public CWSCallerTests()
        {
            _caller.Initialize(7, "ENV1", _wms.BaseUrl, "user", "pwd");
        }

        public void Dispose()
        {
            _caller.Terminate();
            _wms.Dispose();
        }

        private JObject Posted(string path)
        {
            var r = _wms.Next();
            Assert.Equal("POST", r.Method);
            Assert.Equal(path, r.Url);
            Assert.Equal("ENV1", r.Headers["Authorization-Scope"]);
            Assert.Equal("Basic dXNlcjpwd2Q=", r.Headers["Authorization"]);
            return JObject.Parse(r.Body);
        }

        [Fact]
        public void ProcessHeaderIsImportedThenConfirmed()
        {
            var header = new ProcessHeader { Company = 7, MasterKey = "MK1", WMSProcessCode = "PICK" };
            _caller.InsertProcessIni(header);
            var body = Posted("/api/v1/ENV1/LO/ProcessCH/Import?user=admin&company=7");
            Assert.Contains("MK1", body["ImportList"][0].ToString());
            _caller.InsertProcessConfirm(header);
            Assert.Contains("MK1", Posted("/api/v1/ENV1/LO/ProcessCH/Import?user=admin&company=7").ToString());
            Assert.Equal(0, _caller.ErrorCode);
        }

        [Fact]
        public void ProcessBodyRowsAreImported()
        {
            var body = new ProcessBody();
            body.Add(new ProcessRow { ProcessMasterKey = "MK1", Company = 7, Row = 1, Masterpart = "ART", Quantity1 = 2 });
            _caller.InsertProcessBody(body);
            Assert.Contains("ART", Posted("/api/v1/ENV1/LO/ProcessDetailCH/Import?user=admin&company=7").ToString());
            Assert.Equal(0, _caller.ErrorCode);
        }

        [Fact]
        public void ProductionOperationAndStockAvailabilityArePosted()
        {
            int code = 0; string msg = "";
            var op = new ProductionOperation();
            op.Add(new ProductionOperationRow());
            _caller.InsertProductionOperation(op, ref code, ref msg);
            Posted("/api/v1/ENV1/LO/WhOperationCH/phaseprogress?user=admin&company=7");
            Assert.Equal(0, code);

            _wms.Reply = "{\"data\":[{\"part\":\"ART\",\"qty\":3}]}";
            var stock = new StockAvailability();
            stock.Add(new StockAvailabilityRow { part = "ART" });
            string answer = _caller.InsertStockAvailability(stock, ref code, ref msg);
            Assert.Contains("ART", Posted("/api/v1/ENV1/LO/WhOperationCH/getstockavailability?user=admin&company=7").ToString());
            Assert.Equal(_wms.Reply, answer);
        }

        [Fact]
        public void TagDetailAndVoidableCallsArePosted()
        {
            _caller.SendTagDetailSN(new TagDetailSN { company_Cg18 = 7, typeCode = "SN", code = "S001" });
            Assert.Contains("S001", Posted("/api/v1/ENV1/LO/TagDetailCO/Import?user=admin&company=7").ToString());

            _caller.ProcessVoidable("MK1");
            Assert.Equal("MK1", (string)Posted("/api/v1/ENV1/LO/ProcessCH/processvoidable?company=7&user=admin")["masterKey"]);

            _wms.Reply = "{\"voidable\": 1}";
            int voidable = 0;
            _caller.CheckProcessVoidable("MK1", ref voidable);
            Posted("/api/v1/ENV1/LO/ProcessCH/checkprocessvoidable?company=7&user=admin");
            Assert.Equal(1, voidable);
        }

        [Fact]
        public void SearchesMapTheDataItems()
        {
            string err = null;
            _wms.Reply = "{\"data\":[{\"description\":\"Prelievo\",\"indEv\":1,\"indMode\":2,\"indOpass\":0,\"indState\":1,\"processtype\":\"PK\"}]}";
            var types = (ProcessTypeCHSearchResultItem[])_caller.ProcessTypeCHSearch(ref err);
            Posted("/api/v1/ENV1/LO/ProcessTypeCH/search?user=admin&company=7");
            Assert.Equal("PK", types[0].processtype);
            Assert.Equal(2, types[0].indMode);

            _wms.Reply = "{\"data\":[{\"description\":\"Baia 1\",\"location\":\"B1\"}]}";
            var locations = (LocationWHSearchResultItem[])_caller.LocationWHSearch(ref err);
            Assert.Contains("usageLo11", Posted("/api/v1/ENV1/LO/locationWH/search?user=admin&company=7").ToString());
            Assert.Equal("B1", locations[0].location);

            _wms.Reply = "{\"data\":[{\"description\":\"Carico\",\"indOptype\":3,\"whopertype\":\"LD\"}]}";
            var opers = (WHOperTypeCHSearchResultItem[])_caller.WHOperTypeSearch(ref err);
            Posted("/api/v1/ENV1/LO/WhOperTypeCH/search?user=admin");
            Assert.Equal("LD", opers[0].whopertype);
            Assert.Null(err);
        }

        [Fact]
        public void ErrorAnswersSetTheErrorInfo()
        {
            _wms.Status = 500;
            _caller.InsertProcessIni(new ProcessHeader { MasterKey = "MK1" });
            Assert.Equal(200, _caller.ErrorCode);
            Assert.NotEqual("", _caller.ErrorMessage);

            string err = null;
            Assert.Empty((ProcessTypeCHSearchResultItem[])_caller.ProcessTypeCHSearch(ref err));
            Assert.Equal(400, _caller.ErrorCode);
            Assert.Equal(_caller.ErrorMessage, err);
            Assert.ThrowsAny<Exception>(() => _caller.ProcessVoidable("MK1"));
        }

        [Fact]
        public void ExecuteSynchRunsWMSSynchAndReportsAMissingProgram()
        {
            _caller.SynchronizerPath = AppDomain.CurrentDomain.BaseDirectory;
            string ini = "tse-" + Guid.NewGuid().ToString("N") + ".ini";
            _caller.ExecuteSynch("ENV1", ini);
            Assert.Equal(0, _caller.ErrorCode);
            // /WriteLog:false, sent last, keeps WMSSynch from logging the arguments before it too
            string log = Path.Combine(_caller.SynchronizerPath, "WMSSynch.log");
            Assert.DoesNotContain(ini, File.Exists(log) ? File.ReadAllText(log) : "");

            _caller.SynchronizerPath = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString());
            _caller.ExecuteSynch("ENV1", null);
            Assert.Equal(300, _caller.ErrorCode);
        }

        [Fact]
        public void OperationListsRoundTripThroughJson()
        {
            var utils = new CUtils();
            Assert.Null(utils.DeserializeOpListDTO("not json"));

            // The web service's list of operations becomes the COM objects, and one operation goes back as JSON.
            var list = utils.DeserializeOpListDTO("{\"WhMovMasterList\":[{\"Company\":7,\"Whopertype\":\"LD\",\"ProcessMasterkey\":\"MK1\","
                + "\"Refdate\":\"2024-03-05T14:00:00\",\"Refdocnr\":12,\"WhMovDetailList\":[{\"Id\":3,\"Part\":\"ART\",\"Qty1\":2.5,"
                + "\"Movdate\":\"2024-03-06T10:00:00\"}]},{\"Company\":7,\"ProcessMasterkey\":\"MK2\"}]}");
            var operation = (OperationMaster)list.Operations[0];
            Assert.Equal("2024-03-05", operation.Refdate);
            Assert.Null(list.Operations[1].Details);

            var json = JObject.Parse(utils.SerializeOperation(operation));
            Assert.Equal("MK1", (string)json["ProcessMasterkey"]);
            Assert.Equal(12, (int)json["Refdocnr"]);
            Assert.Equal("2024-03-05", (string)json["Refdate"]);
            Assert.Equal("ART", (string)json["Details"][0]["Part"]);
            Assert.Equal(2.5, (double)json["Details"][0]["Qty1"]);
            Assert.Equal("2024-03-06", (string)json["Details"][0]["Movdate"]);
        }
    }
}
