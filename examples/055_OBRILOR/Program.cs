using System;
using OBRILOR;

namespace ObrilorExample
{
    internal static class Program
    {
        private static int Main(string[] args)
        {
            // What the VB6 program does: handle ErroreCCT, give the company database (the Knos CS
            // parameters are read from HM30_PARGEN), log in, fetch a preserved document by its id.
            CLSHM_CCT cct = new CLSHM_CCT();
            cct.ErroreCCT += (message, code) => Console.WriteLine("ErroreCCT " + code + ": " + message);
            try
            {
                cct.ConnectionStringNET = args.Length > 0 ? args[0] : "Data Source=127.0.0.1,1433;Initial Catalog=ALYANTE;User ID=sa;Password=;Connect Timeout=3";
            }
            catch (Exception ex)
            {
                Console.WriteLine("Company database: " + ex.Message);
                return 1;
            }
            if (!cct.Initialized)
            {
                Console.WriteLine("No active Knos CS archive in HM30_PARGEN");
                return 1;
            }
            if (!cct.Login())
                return 1;
            string path = null;
            if (cct.GetPubblication(args.Length > 1 ? args[1] : "1", ref path))
                Console.WriteLine("Preserved document: " + path);
            return 0;
        }
    }
}
