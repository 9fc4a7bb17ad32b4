// Example: the VB6 caller's part of BRALAZA.PELLATEC_CSCWS (Knos CS login, preservation of a document, its state)
// against the local stand-in of the Knos CS services (stubs/LocalServices/KnosCsService.cs, account utente/pwd),
// started on the addresses of the configuration XML that the program passes (127.0.0.1:18082), then the state of a PdI
// never sent, which the service refuses.
// Usage: BralazaExample.exe [file] [documentNumber]
using System;
using System.Collections.Generic;
using System.IO;
using System.ServiceModel;
using System.Xml.Linq;
using BRALAZA;
using LocalServices;

namespace BralazaExample
{
    internal static class Program
    {
        // The endpoints as the VB6 program passes them (the Knos server: here this machine).
        private const string Config = "<?xml version=\"1.0\" encoding=\"utf-8\"?><configuration><system.serviceModel><client>"
            + "<endpoint name=\"httpEndpoint_IUserAuthentication\" address=\"http://127.0.0.1:18082/knos/wcf/CS/UserAuthentication.svc\" binding=\"basicHttpBinding\" contract=\"CSC_UserAuthentication.IUserAuthentication\" />"
            + "<endpoint name=\"httpMTOMEndpoint_IFileTransfer\" address=\"http://127.0.0.1:18082/knos/wcf/CS/FileTransfer.svc\" binding=\"basicHttpBinding\" contract=\"CSC_FileTransfer.IFileTransfer\" />"
            + "<endpoint name=\"httpEndpoint_IServizioCS\" address=\"http://127.0.0.1:18082/knos/wcf/CS/ServizioCS.svc\" binding=\"basicHttpBinding\" contract=\"CSC_ServizioCS.IServizioCS\" />"
            + "</client></system.serviceModel></configuration>";

        private static int Main(string[] args)
        {
            string file = args.Length > 0 ? args[0] : Path.GetTempFileName();
            if (args.Length == 0)
                File.WriteAllText(file, "<FatturaElettronica><Numero>7</Numero></FatturaElettronica>");
            string number = args.Length > 1 ? args[1] : "7";
            var knos = new KnosCsService();
            var hosts = new List<SoapHost>();
            foreach (XElement endpoint in XElement.Parse(Config).Descendants("endpoint"))
            {
                Type contract = typeof(OBRILOR.CLSHM_CCT).Assembly.GetType("OBRILOR." + ((string)endpoint.Attribute("contract")).Substring(4));
                hosts.Add(new SoapHost(knos, contract, new BasicHttpBinding(), new Uri((string)endpoint.Attribute("address"))));
            }
            try
            {
                PELLATEC_CSCWS csc = new PELLATEC_CSCWS { ConfigXML = Config, Username = "utente", Password = "pwd" };
                string version = null, token = null, error = null;
                csc.Login(ref version, ref token, ref error);
                Console.WriteLine(error == null ? "Knos CS: logged in, service " + version : "Knos CS login: " + error.Split('\n')[0]);
                if (error == null)
                {
                    int id = 0;
                    // The name sent is the electronic invoice's: country, VAT number, progressive.
                    string name = "IT01234567890_" + number.PadLeft(5, '0') + ".xml";
                    csc.InvioFile(file, name, "xml", DateTime.Today, "A", number, DateTime.Today.Year,
                        "IT", "01234567890", "01234567890", "Azienda spa", "", "", "IT", "01234567890", "01234567890", "Azienda spa", "", "",
                        "IT", "09876543210", "09876543210", "Cliente srl", "", "", "D", ref id, ref error);
                    Console.WriteLine(error == null ? "Document " + number + " (" + name + ", " + new FileInfo(file).Length + " bytes) preserved as PdI " + id : "InvioFile: " + error.Split('\n')[0]);
                    // The PdI sent, then one never sent.
                    foreach (int pdi in new[] { id, id + 1 })
                    {
                        int idStato = 0;
                        string stato = null;
                        DateTime changed = DateTime.MinValue;
                        error = null;
                        csc.StatoFile(pdi, ref idStato, ref stato, ref changed, ref error);
                        Console.WriteLine("PdI " + pdi + ": " + (error == null ? stato + " (" + idStato + ") since " + changed : error.Split('\n')[0]));
                    }
                }
                csc.Terminate();
                return 0;
            }
            finally
            {
                hosts.ForEach(h => h.Dispose());
                if (args.Length == 0)
                    File.Delete(file);
            }
        }
    }
}
