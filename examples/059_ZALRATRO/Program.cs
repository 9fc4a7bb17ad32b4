// Example: the VB6 caller's part of ZALRATRO.PELLATEC_B2B_FESEMPLIF against a local stand-in of the
// conversion service.
using System;
using Newtonsoft.Json.Linq;
using LocalServices;
using ZALRATRO;

class Program
{
    static void Main()
    {
        using (var service = new LocalServer(r => r.Key == "POST /agyoes/VFSM10toVFPR12"
            ? Reply.Json(new JObject { ["xml"] = ((string)JObject.Parse(r.Body)["xml"]).Replace("FatturaElettronicaSemplificata", "FatturaElettronica") }.ToString())
            : Reply.Code(404)))
        {
            var b2b = new PELLATEC_B2B_FESEMPLIF
            {
                Username = "user",
                Password = "password",
                ConfigXML = "<config><endpoint name=\"B2B_SEMPLIFICATA\" url=\"" + service.BaseUrl + "\"/></config>"
            };
            string ordinaria = "", error = "";
            b2b.ConvertiFattura("<FatturaElettronicaSemplificata versione=\"FSM10\"/>", ref ordinaria, ref error);
            Console.WriteLine(error == "" ? "Ordinary invoice: " + ordinaria : "Error: " + error);
        }
    }
}
