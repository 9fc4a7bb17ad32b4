// Example for 002_CyroMex: does the COM caller's part (login, category list upload, one person record) against the
// local stand-in of the privacy hub (stubs/LocalServices/CyroMexServices.cs on 127.0.0.1, account demo/demo), then
// prints what the hub keeps, and one login refused for a wrong password.
// Usage: CyroMexExample.exe [password] [category] [fiscalCode]
using System;
using CyroMex;
using LocalServices;

static class Program
{
    static int Main(string[] args)
    {
        string password = args.Length > 0 ? args[0] : "demo";
        string categoria = args.Length > 1 ? args[1] : "Fornitori";
        string codiceFiscale = args.Length > 2 ? args[2] : "RSSMRA85T31H501X";
        using (var hub = new CyroMexServices("demo", "demo"))
        {
            ICyroMex c = new CyroMexUPLOAD();
            try
            {
                if (!c.Autenticazione("demo", password, "", "APP", "01234567890", "1.0", hub.ConfigXml))
                {
                    Console.WriteLine("Autenticazione: " + c.GetErrorMessage());
                    return 1;
                }
                Console.WriteLine("Token: " + c.GetSecurityToken());
                bool ok = c.AddCategoriaLista(categoria) && c.UploadListaCategorie()
                          // the company's categories are read at the login: a new login reads the one just uploaded
                          && c.Autenticazione("demo", password, "", "APP", "01234567890", "1.0", hub.ConfigXml)
                          && c.AddAnagrafica("Mario", "Rossi", codiceFiscale, "Roma", "RM", "19851231", "00100", "Via Roma 1", "Roma", "RM", "m@example.it", "333")
                          && c.AddCategoriaAnagrafica("Clienti") && c.AddCategoriaAnagrafica(categoria) && c.UploadAnagrafica();
                Console.WriteLine(ok ? "Upload completed" : "Upload: " + c.GetErrorMessage());
                foreach (var categoriaHub in hub.Categorie)
                    Console.WriteLine("Hub category " + categoriaHub.Value + ": " + categoriaHub.Key);
                foreach (string anagrafica in hub.Anagrafiche)
                    Console.WriteLine("Hub person: " + anagrafica);
            }
            catch (Exception ex)
            {
                Console.WriteLine("Error: " + ex.Message);
            }
            try
            {
                new CyroMexUPLOAD().Autenticazione("demo", "wrong", "", "APP", "01234567890", "1.0", hub.ConfigXml);
            }
            catch (Exception ex)
            {
                Console.WriteLine("Wrong password: " + ex.Message);
            }
            return 0;
        }
    }
}
