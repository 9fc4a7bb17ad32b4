/*
 * Turns a semicolon-separated OLE DB style connection string into a SQL Server style one, keeping
 * and renaming only four recognised keys; WsTpOperations hands the result to TpDbHelper.
 */
using System;
using System.Collections.Generic;
using System.Text;

using SolraDex.Interceptor.BaseLibrary;

namespace TeamPortalWSClient
{
    public class ConnStringHelper
    {
        /// <summary>
        /// Converte una stringa di connessione OLE DB nel formato TS
        /// </summary>
        /// <param name="connstring">stringa di connessione OLE DB (deve contenere un parametro Data Source)</param>
        static public string buildFromOleDb(string connstring)
        {
            // Sorted by key, so the output order is fixed whatever the input order: Data Source,
            // Initial Catalog, Password, User ID. Add throws if a recognised key such as server
            // appears twice.
            SortedDictionary<string, string> settings = new SortedDictionary<string, string>();
            string[] cstringparts = connstring.Split(';');
            foreach (string tokark in cstringparts)
            {
                string[] keyvalue = tokark.Split('=');
                // Parts without exactly one '=' are skipped, including empty trailing parts and
                // any value that itself contains '='. Keys are not trimmed, so a space around a
                // key stops it matching.
                if (keyvalue.Length == 2)
                {
                    if ("server".Equals(keyvalue[0], StringComparison.InvariantCultureIgnoreCase))
                        settings.Add("Data Source", keyvalue[1]);
                    else if ("uid".Equals(keyvalue[0], StringComparison.CurrentCultureIgnoreCase))
                        settings.Add("User ID", keyvalue[1]);
                    else if ("pwd".Equals(keyvalue[0], StringComparison.CurrentCultureIgnoreCase))
                    {
                        // Passwords longer than 16 characters go through DecryptData; shorter ones
                        // are copied as written.
                        if (keyvalue[1].Length > 16)
                        {
                            ShaCrypt crypter = new ShaCrypt("CRYPT_PASSPHRASE_PLACEHOLDER");
                            settings.Add("Password", crypter.DecryptData(keyvalue[1]));
                        }
                        else
                            settings.Add("Password", keyvalue[1]);
                    }
                    else if ("database".Equals(keyvalue[0], StringComparison.CurrentCultureIgnoreCase))
                        settings.Add("Initial Catalog", keyvalue[1]);
                }
            }
            StringBuilder tConstring = new StringBuilder();
            foreach (var entry in settings)
            {
                // Example: Server=db1;UID=sa;PWD=x;Database=app gives Data Source=db1;Initial
                // Catalog=app;Password=x;User ID=sa;
                tConstring.AppendFormat("{0}={1};", entry.Key, entry.Value);
            }
            return tConstring.ToString();
        }
    }
}
