using System;
using BRALAZA;

namespace BralazaExample
{
    internal static class Program
    {
        // The endpoints as the VB6 program passes them (the Knos server: here this machine).
        private const string Config = "<?xml version=\"1.0\" encoding=\"utf-8\"?><configuration><system.serviceModel><client>"
            + "<endpoint name=\"httpEndpoint_IUserAuthentication\" address=\"http://127.0.0.1:18082/knos/wcf/CS/UserAuthentication.svc\" binding=\"basicHttpBinding\" contract=\"CSC_UserAuthentication.IUserAuthentication\" />"
            + "<endpoint name=\"httpEndpoint_IServizioCS\" address=\"http://127.0.0.1:18082/knos/wcf/CS/ServizioCS.svc\" binding=\"basicHttpBinding\" contract=\"CSC_ServizioCS.IServizioCS\" />"
            + "</client></system.serviceModel></configuration>";

        private static int Main(string[] args)
        {
            PELLATEC_CSCWS csc = new PELLATEC_CSCWS { ConfigXML = Config, Username = "utente", Password = "password" };
            string version = null, token = null, error = null;
            csc.Login(ref version, ref token, ref error);
            Console.WriteLine(error == null ? "Knos CS: logged in, service " + version : "Knos CS login: " + error.Split('\n')[0]);
            if (error == null)
            {
                int idStato = 0;
                string stato = null;
                DateTime changed = DateTime.MinValue;
                csc.StatoFile(1, ref idStato, ref stato, ref changed, ref error);
                Console.WriteLine("Document 1: " + stato + " (" + idStato + ")");
            }
            csc.Terminate();
            return 0;
        }
    }
}
