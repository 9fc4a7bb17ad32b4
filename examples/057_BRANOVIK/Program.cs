using System;
using BRANOVIK;

namespace BranovikExample
{
    internal static class Program
    {
        private static int Main(string[] args)
        {
            // What the VB6 program does: handle ErroreFEPA, give the company database, log in, list page 1.
            CLSBRANOVIK client = new CLSBRANOVIK();
            client.ErroreFEPA += (message, code) => Console.WriteLine("ErroreFEPA " + code + ": " + message);
            client.Ditta = 1;
            client.ConnectionStringNET = args.Length > 0 ? args[0] : "Data Source=127.0.0.1,1433;Initial Catalog=ALYANTE;User ID=sa;Password=;Connect Timeout=3";
            if (!client.Login())
                return 1;
            CLSIE_COLLECTIONS list = client.GetList(1, 4601);
            Console.WriteLine("Documents: " + list.RecordCount() + " of " + client.GetPageCount(4601) + " pages");
            return 0;
        }
    }
}
