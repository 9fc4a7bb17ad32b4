// Example: the VB6 caller's part of JalneTec.DrameliaServiceCom against a local stand-in of the
// credit-information API (JALNETEC_DRAMELIA_URI points the component at it).
using System;
using JalneTec;
using Rest.Tests;

class Program
{
    static void Main()
    {
        using (var service = new LocalServer(r =>
        {
            if (r.Key.EndsWith("/entitySearch/advanced"))
                return Reply.Json("{\"subjects_total_number\":1,\"subjects\":[{\"subject_id\":\"42\",\"company_info\":{\"business_name\":\"Rossi srl\","
                    + "\"vat_number\":\"01234567890\",\"economic_activity\":{\"ateco\":{\"code\":\"62.01\",\"description\":\"Software\"}}}}]}");
            if (r.Key.EndsWith("/entityProfile/live"))
                return Reply.Json("{\"dati_anagrafici\":{\"id_soggetto\":42,\"denominazione\":\"Rossi srl\",\"pec\":{\"email\":[\"rossi@pec.it\"]}}}");
            return Reply.Code(404);
        }))
        {
            Environment.SetEnvironmentVariable("JALNETEC_DRAMELIA_URI", service.BaseUrl + "/drameliaApi/v1");
            var dramelia = new DrameliaServiceCom();
            Console.WriteLine("Initialize: " + dramelia.Initialize("IT", "AZ1", "Server=127.0.0.1;Database=ALY", "", "user"));
            var found = dramelia.EntitySearch("rossi", EntitySearchFilterTypeCom.ALL, false);
            foreach (CompanyCom company in found.Companies)
                Console.WriteLine("Found: " + company.dati_anagrafici.id_soggetto + " " + company.dati_anagrafici.denominazione + " ATECO " + company.dati_attivita.codice_ateco);
            var profile = dramelia.EntityProfile("42");
            foreach (string pec in profile.dati_anagrafici.pec.Emails)
                Console.WriteLine("PEC: " + pec);
            dramelia.Terminate();
        }
    }
}
