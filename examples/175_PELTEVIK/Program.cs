// Does the part of the VB6 ERP program that calls the COM class PELTEVIK.CWSCaller, against the local stand-in of the
// WMS Web API (stubs/LocalServices/WmsService.cs), started on 127.0.0.1 at a free port for environment WMS, user admin,
// password admin, unless an address is given: initialise, search the process types, operation types and locations,
// send a process (header, a row, confirm), a production progress and a serial number of the part, ask the stock of the
// part, check and void the process, check it again and an unknown one, terminate; then a wrong password and a wrong
// environment.
// Usage: PeltevikExample.exe [baseUrl, "" for the stand-in] [masterKey] [part] [quantity]
using System;
using System.Globalization;
using System.Linq;
using LocalServices;
using Newtonsoft.Json.Linq;
using PELTEVIK;
using PELTEVIK.Models.ComInteropDTO;

static class Program
{
    const string Environment = "WMS", User = "admin", Password = "admin";

    static void Main(string[] args)
    {
        string masterKey = args.Length > 1 ? args[1] : "ORD-1", part = args.Length > 2 ? args[2] : "ART01";
        double quantity = args.Length > 3 ? double.Parse(args[3], CultureInfo.InvariantCulture) : 5;
        WmsService wms = args.Length > 0 && args[0] != "" ? null : new WmsService(Environment, User, Password);
        string baseUrl = wms != null ? wms.BaseUrl : args[0];
        Console.WriteLine("WMS: " + baseUrl);
        var caller = new CWSCaller();
        caller.Initialize(1, Environment, baseUrl, User, Password);
        string errors = "";
        var types = (ProcessTypeCHSearchResultItem[])caller.ProcessTypeCHSearch(ref errors);
        Console.WriteLine("process types: {0} {1} {2}", types.Length, string.Join(", ", types.Select(t => t.processtype + " " + t.description)), errors);
        var operationTypes = (WHOperTypeCHSearchResultItem[])caller.WHOperTypeSearch(ref errors);
        Console.WriteLine("operation types: {0}", string.Join(", ", operationTypes.Select(t => t.whopertype + " " + t.description)));
        var locations = (LocationWHSearchResultItem[])caller.LocationWHSearch(ref errors);
        Console.WriteLine("locations: {0}", string.Join(", ", locations.Select(l => l.location + " " + l.description)));

        var header = new ProcessHeader { Company = 1, MasterKey = masterKey, WMSProcessCode = types.Length > 0 ? types[0].processtype : "PICK", DocumentDate = DateTime.Today };
        caller.InsertProcessIni(header);
        Console.WriteLine("InsertProcessIni: ErrorCode {0} {1}", caller.ErrorCode, caller.ErrorMessage);
        var body = new ProcessBody();
        body.Add(new ProcessRow { ProcessMasterKey = masterKey, Company = 1, Row = 1, Masterpart = part, Wharehouse = "MAG1", Quantity1 = (float)quantity, UM1 = "PZ" });
        caller.InsertProcessBody(body);
        Console.WriteLine("InsertProcessBody: ErrorCode {0} {1}", caller.ErrorCode, caller.ErrorMessage);
        caller.InsertProcessConfirm(header);
        Console.WriteLine("InsertProcessConfirm: ErrorCode {0} {1}", caller.ErrorCode, caller.ErrorMessage);

        int code = 0;
        string message = "";
        var progress = new ProductionOperation();
        progress.Add(new ProductionOperationRow { type = 1, regnr = masterKey, progrow = 1, islastphase = 1, typeop = operationTypes.Select(t => t.whopertype).FirstOrDefault(), company = 1, part = part, qty1 = quantity, warehouse = "MAG1" });
        caller.InsertProductionOperation(progress, ref code, ref message);
        Console.WriteLine("InsertProductionOperation: errorCode {0} {1}", code, message);
        var stock = new StockAvailability();
        stock.Add(new StockAvailabilityRow { company = 1, part = part, warehouse = "MAG1", um1 = "PZ", qty1 = quantity });
        stock.Add(new StockAvailabilityRow { company = 1, part = part, warehouse = "MAG1", um1 = "PZ", qty1 = quantity + 1 });
        string answer = caller.InsertStockAvailability(stock, ref code, ref message);
        Console.WriteLine("InsertStockAvailability: errorCode {0} {1}", code, message);
        foreach (var item in answer == "" ? Enumerable.Empty<JToken>() : JObject.Parse(answer)["stockItems"] ?? new JArray())
            Console.WriteLine("  {0} asked {1}: held {2} {3}", item["part"], item["qty1"], item["wmsQty1"], item["singleResult"]);
        Try("SendTagDetailSN", () => caller.SendTagDetailSN(new TagDetailSN { company_Cg18 = 1, typeCode = "SN", code = masterKey + "-SN1", partLo66 = part }));

        Action<string> check = key =>
        {
            int voidable = -1;
            caller.CheckProcessVoidable(key, ref voidable);
            Console.WriteLine("CheckProcessVoidable {0}: voidable {1}, ErrorCode {2} {3}", key, voidable, caller.ErrorCode, caller.ErrorMessage);
        };
        check(masterKey);
        Try("ProcessVoidable " + masterKey, () => caller.ProcessVoidable(masterKey));
        check(masterKey);
        check(masterKey + "-X");
        caller.Terminate();

        foreach (var wrong in new[] { new[] { Environment, "wrong" }, new[] { "PROD", Password } })
        {
            var refused = new CWSCaller();
            refused.Initialize(1, wrong[0], baseUrl, User, wrong[1]);
            string refusal = "";
            var found = (ProcessTypeCHSearchResultItem[])refused.ProcessTypeCHSearch(ref refusal);
            Console.WriteLine("environment {0}, password {1}: process types {2}, ErrorCode {3} {4}", wrong[0], wrong[1], found.Length, refused.ErrorCode, refusal);
            refused.Terminate();
        }
        if (wms != null) wms.Dispose();
    }

    static void Try(string name, Action call)
    {
        try
        {
            call();
            Console.WriteLine(name + ": sent");
        }
        catch (Exception ex)
        {
            Console.WriteLine(name + ": " + ex.GetBaseException().Message);
        }
    }
}
