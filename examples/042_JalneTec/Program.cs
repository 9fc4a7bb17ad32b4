// Example: the VB6 caller's part of JalneTec.DrameliaServiceCom against a local stand-in of the credit-information
// API (JALNETEC_DRAMELIA_URI points the component at it). The stand-in holds a small register of companies, finds
// those whose name holds the text searched, gives the profile of the subject asked (404 for an unknown one), and
// refuses a call without the API key that the example configures (JALNETEC_DRAMELIA_APIKEY), as once with the
// client's placeholder key.
// Usage: DrameliaExample.exe [searchText] [subjectId]
using System;
using System.Linq;
using JalneTec;
using LocalServices;
using Newtonsoft.Json.Linq;

class Program
{
    static readonly JObject[] Register =
    {
        Company(42, "Rossi srl", "01234567890", "62.01", "Software", "rossi@pec.it"),
        Company(43, "Rossi e Figli snc", "02345678901", "47.11", "Commercio al dettaglio", "rossiefigli@pec.it"),
        Company(44, "Bianchi spa", "03456789012", "25.62", "Lavori di meccanica", "bianchi@pec.it")
    };

    static JObject Company(int id, string name, string vat, string ateco, string activity, string pec)
    {
        return new JObject
        {
            ["subject_id"] = id.ToString(),
            ["company_info"] = new JObject
            {
                ["business_name"] = name, ["vat_number"] = vat,
                ["economic_activity"] = new JObject { ["ateco"] = new JObject { ["code"] = ateco, ["description"] = activity } }
            },
            ["profile"] = new JObject { ["dati_anagrafici"] = new JObject { ["id_soggetto"] = id, ["denominazione"] = name, ["pec"] = new JObject { ["email"] = new JArray(pec) } } }
        };
    }

    static void Main(string[] args)
    {
        string text = args.Length > 0 ? args[0] : "rossi";
        string key = Guid.NewGuid().ToString("N");
        using (var service = new LocalServer(r =>
        {
            if ((r.Headers["apikey"] ?? r.Query["apikey"]) != key)
                return Reply.Json("{\"status\":401,\"errorCode\":\"UNAUTHORIZED\",\"errorDescription\":\"apikey not valid\"}", 401);
            if (r.Key == "POST /drameliaApi/v1/entitySearch/advanced")
            {
                string search = (string)JObject.Parse(r.Body)["search_string"] ?? "";
                var found = Register.Where(c => ((string)c["company_info"]["business_name"]).IndexOf(search, StringComparison.OrdinalIgnoreCase) >= 0)
                    .Select(c => new JObject { ["subject_id"] = c["subject_id"], ["company_info"] = c["company_info"] }).ToList();
                return Reply.Json(new JObject { ["subjects_total_number"] = found.Count, ["subjects"] = new JArray(found) }.ToString());
            }
            if (r.Key == "GET /drameliaApi/v1/entityProfile/live")
            {
                JObject subject = Register.FirstOrDefault(c => (string)c["subject_id"] == r.Query["id_soggetto"]);
                return subject != null ? Reply.Json(subject["profile"].ToString())
                    : Reply.Json("{\"status\":404,\"errorCode\":\"NOT_FOUND\",\"errorDescription\":\"subject " + r.Query["id_soggetto"] + " unknown\"}", 404);
            }
            return Reply.Code(404);
        }))
        {
            Environment.SetEnvironmentVariable("JALNETEC_DRAMELIA_URI", service.BaseUrl + "/drameliaApi/v1");
            Environment.SetEnvironmentVariable("JALNETEC_DRAMELIA_APIKEY", key);
            var dramelia = new DrameliaServiceCom();
            Console.WriteLine("Initialize: " + dramelia.Initialize("IT", "AZ1", "Server=127.0.0.1;Database=ALY", "", "user"));
            var found = dramelia.EntitySearch(text, EntitySearchFilterTypeCom.ALL, false);
            Console.WriteLine("Found " + found.CompaniesTotalNumber + " for \"" + text + "\"");
            foreach (CompanyCom company in found.Companies ?? new CompanyCom[0])
            {
                Console.WriteLine("  " + company.dati_anagrafici.id_soggetto + " " + company.dati_anagrafici.denominazione + " ATECO " + company.dati_attivita.codice_ateco);
                foreach (string pec in dramelia.EntityProfile(company.dati_anagrafici.id_soggetto.ToString()).dati_anagrafici.pec.Emails)
                    Console.WriteLine("    PEC: " + pec);
            }
            try
            {
                string id = args.Length > 1 ? args[1] : "99";
                Console.WriteLine("Subject " + id + ": " + dramelia.EntityProfile(id).dati_anagrafici.denominazione);
            }
            catch (Exception ex)
            {
                Console.WriteLine("Unknown subject: " + ex.Message);
            }
            Environment.SetEnvironmentVariable("JALNETEC_DRAMELIA_APIKEY", null);
            try
            {
                dramelia.EntitySearch(text, EntitySearchFilterTypeCom.ALL, false);
            }
            catch (Exception ex)
            {
                Console.WriteLine("Placeholder key: " + ex.Message);
            }
            dramelia.Terminate();
        }
    }
}
