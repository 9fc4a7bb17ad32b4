// Stand-in (not the product's service) of the WMS Web API that 175_PELTEVIK's CWSCaller calls, for its example and
// Wms.Tests: a LocalServer on 127.0.0.1 (the port given or a free one) serving the POST `/api/v1/{environment}/LO/...`
// routes that CWSCaller sends. Every call must carry the Basic credentials (else 401) and, as Authorization-Scope and
// in the path, the environment (else 403) that it was started with. It starts with a few process types, warehouse
// operation types and locations, which the searches answer (through the request's filters: a group joins its items
// by its operator, 0 and, 1 or; an item compares a property with a value, comparer 0 equal, negated by operator 2).
// The imports answer one result per item (OK, or Error with the reason) and keep what they accept: process headers by
// company and master key (of a process type it holds; the confirm sends the header again with state 1), their detail
// rows (refused for a process it doesn't hold), production progress (its quantities are the stock of its part) and
// tag serial numbers. The stock check answers the items asked with the quantities held for them (wmsQty1, wmsQty2)
// and singleResult OK, or KO where less than qty1 is held. checkprocessvoidable answers voidable 1 for a process it
// holds, 0 once voided, 404 for a master key never sent; processvoidable voids a process it holds.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;
using Newtonsoft.Json.Linq;

namespace LocalServices
{
    public sealed class WmsService : IDisposable
    {
        private readonly LocalServer server;
        private readonly string environment, authorization;
        public readonly JArray ProcessTypes = JArray.Parse("[{processtype:'PICK',description:'Prelievo',indEv:1,indMode:0,indOpass:0,indState:1},"
            + "{processtype:'RICE',description:'Ricevimento',indEv:1,indMode:1,indOpass:1,indState:1}]");
        public readonly JArray OperationTypes = JArray.Parse("[{whopertype:'CAR',description:'Carico',indOptype:1},{whopertype:'SCA',description:'Scarico',indOptype:2}]");
        public readonly JArray Locations = JArray.Parse("[{location:'A01',description:'Scaffale A01',flgIsloc:1,usageLo11:1},"
            + "{location:'B01',description:'Baia di carico',flgIsloc:1,usageLo11:8},{location:'MAG1',description:'Magazzino 1',flgIsloc:0,usageLo11:1}]");
        /// <summary>The process headers by "company/master key", each with its detail rows (Rows) and, once voided, Voided.</summary>
        public readonly Dictionary<string, JObject> Processes = new Dictionary<string, JObject>();
        public readonly List<JObject> Progress = new List<JObject>();
        public readonly Dictionary<string, JObject> Tags = new Dictionary<string, JObject>();

        public WmsService(string environment, string user, string password, int port = 0)
        {
            this.environment = environment;
            authorization = "Basic " + Convert.ToBase64String(Encoding.UTF8.GetBytes(user + ":" + password));
            server = new LocalServer(Answer, port);
        }

        public string BaseUrl { get { return server.BaseUrl + "/"; } }

        private static Reply Error(int status, string message)
        {
            return Reply.Json(new JObject { ["message"] = message }.ToString(), status);
        }

        private Reply Answer(Recorded r)
        {
            Match route = Regex.Match(r.Path, "^/api/v1/([^/]+)/LO/(\\w+/\\w+)$", RegexOptions.IgnoreCase);
            if (r.Method != "POST" || !route.Success) return Error(404, r.Method + " " + r.Path + " is not served here");
            if (r.Headers["Authorization"] != authorization) return Error(401, "wrong user or password");
            if (r.Headers["Authorization-Scope"] != environment || route.Groups[1].Value != environment)
                return Error(403, "environment '" + (r.Headers["Authorization-Scope"] ?? route.Groups[1].Value) + "' unknown");
            JObject body;
            try { body = JObject.Parse(r.Body); }
            catch (Exception ex) { return Error(400, ex.Message); }
            int company = int.Parse(r.Query["company"] ?? "0");
            switch (route.Groups[2].Value.ToLowerInvariant())
            {
                case "processtypech/search": return Search(ProcessTypes, body);
                case "whopertypech/search": return Search(OperationTypes, body);
                case "locationwh/search": return Search(Locations, body);
                case "processch/import": return Results(body["ImportList"], ImportProcess);
                case "processdetailch/import": return Results(body["ImportList"], ImportRow);
                case "tagdetailco/import": return Results(body["ImportList"], ImportTag);
                case "whoperationch/phaseprogress": return Results(body["progressElements"], ImportProgress);
                case "whoperationch/getstockavailability":
                    foreach (JObject item in body["stockItems"] ?? new JArray()) Availability(item);
                    return Reply.Json(body.ToString());
                case "processch/checkprocessvoidable":
                    JObject process;
                    if (!Processes.TryGetValue(company + "/" + (string)body["masterKey"], out process))
                        return Error(404, "process '" + (string)body["masterKey"] + "' unknown");
                    return Reply.Json(new JObject { ["masterKey"] = body["masterKey"], ["voidable"] = process["Voided"] == null ? 1 : 0 }.ToString());
                case "processch/processvoidable":
                    return Results(new JArray(body), b =>
                    {
                        JObject held = Held(company, (string)b["masterKey"]);
                        if (held != null) held["Voided"] = true;
                        return Result(b["masterKey"], held != null ? null : "process '" + (string)b["masterKey"] + "' unknown or already void");
                    });
            }
            return Error(404, r.Method + " " + r.Path + " is not served here");
        }

        /// <summary>Sets the quantities held for the item's company and part (and its config, lot and warehouse where given).</summary>
        private void Availability(JObject item)
        {
            Func<JObject, string, string, bool> fits = (p, held, asked) => string.IsNullOrEmpty((string)item[asked]) || (string)p[held] == (string)item[asked];
            var stock = Progress.Where(p => (int)p["company"] == (int)item["company"] && (string)p["part"] == (string)item["part"]
                && fits(p, "partconfig", "config") && fits(p, "lot", "lot") && fits(p, "warehouse", "warehouse")).ToList();
            item["wmsQty1"] = stock.Sum(p => (double)p["qty1"]);
            item["wmsQty2"] = stock.Sum(p => (double)p["qty2"]);
            item["singleResult"] = (double)item["wmsQty1"] >= (double)item["qty1"] ? "OK" : "KO";
        }

        private static Reply Search(JArray all, JObject request)
        {
            try { return Reply.Json(new JObject { ["data"] = new JArray(all.Where(item => Matches((JObject)item, request["filters"]))) }.ToString()); }
            catch (Exception ex) { return Error(400, "filters: " + ex.Message); }
        }

        private static bool Matches(JObject item, JToken filter)
        {
            if (filter == null) return true;
            if (filter["propertyName"] != null)
            {
                if ((int)filter["comparer"] != 0) throw new NotSupportedException("comparer " + filter["comparer"]);
                bool equal = (string)item[(string)filter["propertyName"]] == (string)filter["value"];
                return (int?)filter["operator"] == 2 ? !equal : equal;
            }
            var each = filter["items"].Select(f => Matches(item, f)).ToList();
            return (int?)filter["operator"] == 1 ? each.Any(x => x) : each.All(x => x);
        }

        private static Reply Results(JToken items, Func<JObject, JObject> import)
        {
            return Reply.Json(new JObject { ["ResultList"] = new JArray((items ?? new JArray()).Select(i => import((JObject)i))) }.ToString());
        }

        private static JObject Result(JToken key, string error)
        {
            return new JObject { ["ObjectKey"] = key, ["OperationResult"] = error == null ? "OK" : "Error", ["Message"] = error };
        }

        private JObject Held(int company, string masterKey)
        {
            JObject process;
            return Processes.TryGetValue(company + "/" + masterKey, out process) && process["Voided"] == null ? process : null;
        }

        private JObject ImportProcess(JObject header)
        {
            string key = (int)header["CompanyCg18"] + "/" + (string)header["Masterkey"];
            if (string.IsNullOrEmpty((string)header["Masterkey"])) return Result(key, "master key missing");
            if (!ProcessTypes.Any(t => (string)t["processtype"] == (string)header["ProcesstypeLob6"]))
                return Result(key, "process type '" + (string)header["ProcesstypeLob6"] + "' unknown");
            JObject held;
            if (Processes.TryGetValue(key, out held) && held["Voided"] != null) return Result(key, "process voided");
            header["Rows"] = held != null ? held["Rows"] : new JArray();
            Processes[key] = header;
            return Result(key, null);
        }

        private JObject ImportRow(JObject row)
        {
            string key = (string)row["ProcessMasterkeyLob4"] + "/" + (int)row["ProgRow"] + "/" + (int?)row["ProgSubrow"];
            JObject process = Held((int)row["CompanyCg18"], (string)row["ProcessMasterkeyLob4"]);
            if (process == null) return Result(key, "process '" + (string)row["ProcessMasterkeyLob4"] + "' unknown");
            var rows = (JArray)process["Rows"];
            rows.Where(x => (int)x["ProgRow"] == (int)row["ProgRow"] && (int?)x["ProgSubrow"] == (int?)row["ProgSubrow"]).ToList().ForEach(x => x.Remove());
            rows.Add(row);
            return Result(key, null);
        }

        private JObject ImportProgress(JObject operation)
        {
            string key = (string)operation["regnr"] + "/" + (int)operation["progrow"];
            if (string.IsNullOrEmpty((string)operation["part"])) return Result(key, "part missing");
            if (!string.IsNullOrEmpty((string)operation["typeop"]) && !OperationTypes.Any(t => (string)t["whopertype"] == (string)operation["typeop"]))
                return Result(key, "operation type '" + (string)operation["typeop"] + "' unknown");
            Progress.Add(operation);
            return Result(key, null);
        }

        private JObject ImportTag(JObject tag)
        {
            string key = (int)tag["CompanyCg18"] + "/" + (string)tag["TypeCode"] + "/" + (string)tag["Code"];
            if (string.IsNullOrEmpty((string)tag["Code"])) return Result(key, "serial number missing");
            Tags[key] = tag;
            return Result(key, null);
        }

        public void Dispose()
        {
            server.Dispose();
        }
    }
}
