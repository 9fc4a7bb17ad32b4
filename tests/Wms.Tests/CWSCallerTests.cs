using System;
using System.IO;
using System.Linq;
using LocalServices;
using Newtonsoft.Json.Linq;
using PELTEVIK;
using PELTEVIK.Models.ComInteropDTO;
using Xunit;

namespace Wms.Tests
{
    public class CWSCallerTests : IDisposable
    {
        private readonly WmsService _wms = new WmsService("ENV1", "user", "pwd");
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

        [Fact]
        public void ProcessHeaderBodyAndConfirmAreImported()
        {
            var header = new ProcessHeader { Company = 7, MasterKey = "MK1", WMSProcessCode = "PICK" };
            _caller.InsertProcessIni(header);
            var body = new ProcessBody();
            body.Add(new ProcessRow { ProcessMasterKey = "MK1", Company = 7, Row = 1, Masterpart = "ART", Quantity1 = 2 });
            _caller.InsertProcessBody(body);
            Assert.Equal(0, (int)_wms.Processes["7/MK1"]["IndState"]);
            _caller.InsertProcessConfirm(header);
            Assert.Equal(0, _caller.ErrorCode);
            Assert.Equal(1, (int)_wms.Processes["7/MK1"]["IndState"]);
            Assert.Equal("ART", (string)_wms.Processes["7/MK1"]["Rows"].Single()["PartLo66"]);
        }

        [Fact]
        public void StockAvailabilityAnswersTheProductionProgressSent()
        {
            int code = 0; string msg = "";
            var op = new ProductionOperation();
            op.Add(new ProductionOperationRow { company = 7, part = "ART", qty1 = 3, typeop = "CAR", warehouse = "W1" });
            _caller.InsertProductionOperation(op, ref code, ref msg);
            Assert.Equal(3, (double)_wms.Progress.Single()["qty1"]);

            var stock = new StockAvailability();
            stock.Add(new StockAvailabilityRow { company = 7, part = "ART", qty1 = 2 });
            var item = JObject.Parse(_caller.InsertStockAvailability(stock, ref code, ref msg))["stockItems"][0];
            Assert.Equal(3, (double)item["wmsQty1"]);
            Assert.Equal(0, code);
        }

        [Fact]
        public void TagDetailIsSentAndAProcessIsVoidableUntilVoided()
        {
            _caller.SendTagDetailSN(new TagDetailSN { company_Cg18 = 7, typeCode = "SN", code = "S001" });
            Assert.True(_wms.Tags.ContainsKey("7/SN/S001"));

            _caller.InsertProcessIni(new ProcessHeader { Company = 7, MasterKey = "MK1", WMSProcessCode = "PICK" });
            int voidable = 0;
            _caller.CheckProcessVoidable("MK1", ref voidable);
            Assert.Equal(1, voidable);
            _caller.ProcessVoidable("MK1");
            _caller.CheckProcessVoidable("MK1", ref voidable);
            Assert.Equal(0, voidable);
            Assert.Equal(0, _caller.ErrorCode);

            // a master key never sent: the answer has no voidable, which keeps its value
            voidable = 5;
            _caller.CheckProcessVoidable("MK9", ref voidable);
            Assert.Equal(5, voidable);
            Assert.Equal(400, _caller.ErrorCode);
        }

        [Fact]
        public void SearchesMapTheDataItems()
        {
            string err = null;
            var types = (ProcessTypeCHSearchResultItem[])_caller.ProcessTypeCHSearch(ref err);
            Assert.Equal(_wms.ProcessTypes.Select(t => (string)t["processtype"]), types.Select(t => t.processtype));
            Assert.Equal((int)_wms.ProcessTypes[1]["indMode"], types[1].indMode);

            // the caller's filter: locations (flgIsloc 1) of any usage but 8 and 9
            var locations = (LocationWHSearchResultItem[])_caller.LocationWHSearch(ref err);
            Assert.Equal(new[] { "A01" }, locations.Select(l => l.location));

            var opers = (WHOperTypeCHSearchResultItem[])_caller.WHOperTypeSearch(ref err);
            Assert.Equal((string)_wms.OperationTypes[0]["whopertype"], opers[0].whopertype);
            Assert.Null(err);
        }

        [Fact]
        public void AWrongPasswordOrEnvironmentIsRefused()
        {
            var wrong = new CWSCaller();
            wrong.Initialize(7, "ENV1", _wms.BaseUrl, "user", "bad");
            wrong.InsertProcessIni(new ProcessHeader { Company = 7, MasterKey = "MK1", WMSProcessCode = "PICK" });
            Assert.Equal(200, wrong.ErrorCode);
            Assert.Contains("401", wrong.ErrorMessage);
            Assert.Empty(_wms.Processes);
            Assert.ThrowsAny<Exception>(() => wrong.ProcessVoidable("MK1"));

            wrong.Initialize(7, "ENV2", _wms.BaseUrl, "user", "pwd");
            string err = null;
            Assert.Empty((ProcessTypeCHSearchResultItem[])wrong.ProcessTypeCHSearch(ref err));
            Assert.Equal(400, wrong.ErrorCode);
            Assert.Contains("403", err);
            wrong.Terminate();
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
