// Example for 002_CyroMex: does the COM caller's part (login, category list upload, one person record).
// Usage: CyroMexExample.exe [authUrl] [uploadUrl] [user] [password]
//        (defaults: http://127.0.0.1:8081/auth and http://127.0.0.1:8081/upload)
using System;
using CyroMex;

static class Program
{
    static int Main(string[] args)
    {
        string auth = args.Length > 0 ? args[0] : "http://127.0.0.1:8081/auth";
        string upload = args.Length > 1 ? args[1] : "http://127.0.0.1:8081/upload";
        string config = "<?xml version=\"1.0\"?><configuration><system.serviceModel><bindings><basicHttpBinding>" +
                        "<binding name=\"b\" openTimeout=\"00:00:10\" sendTimeout=\"00:00:10\" /></basicHttpBinding></bindings><client>" +
                        $"<endpoint name=\"PRV_Auth\" address=\"{auth}\" binding=\"basicHttpBinding\" bindingConfiguration=\"b\" contract=\"AuthApi.AuthApiPortType_v1\" />" +
                        $"<endpoint name=\"PRV_Upload\" address=\"{upload}\" binding=\"basicHttpBinding\" bindingConfiguration=\"b\" contract=\"PrivacyAPIsvc.IPrivacyAPI\" />" +
                        "</client></system.serviceModel></configuration>";
        ICyroMex c = new CyroMexUPLOAD();
        try
        {
            if (!c.Autenticazione(args.Length > 2 ? args[2] : "demo", args.Length > 3 ? args[3] : "demo", "", "APP", "01234567890", "1.0", config))
            {
                Console.WriteLine("Autenticazione: " + c.GetErrorMessage());
                return 1;
            }
            Console.WriteLine("Token: " + c.GetSecurityToken());
            bool ok = c.AddCategoriaLista("Clienti") && c.UploadListaCategorie()
                      && c.AddAnagrafica("Mario", "Rossi", "RSSMRA85T31H501X", "Roma", "RM", "19851231", "00100", "Via Roma 1", "Roma", "RM", "m@example.it", "333")
                      && c.AddCategoriaAnagrafica("Clienti") && c.UploadAnagrafica();
            Console.WriteLine(ok ? "Upload completed" : "Upload: " + c.GetErrorMessage());
            return ok ? 0 : 1;
        }
        catch (Exception ex)
        {
            Console.WriteLine("Error: " + ex.Message);
            return 1;
        }
    }
}
