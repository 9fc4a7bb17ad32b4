/*
 * Reads appSettings values; ReadBoolPar gives true only for a value bool.TryParse reads as true,
 * and false for missing, empty or unparsable values.
 */
using System.Configuration;

namespace Solradex.Alyante.Stats.Sender.Log
{
    public class ConfigReader
    {
        public static string ReadPar(string name)
        {
            return ConfigurationManager.AppSettings[name];
        }

        public static bool ReadBoolPar(string name)
        {
            var par = ReadPar(name);
            if (string.IsNullOrEmpty(par))
                return false;
            bool r;
            var parsed = bool.TryParse(par, out r);
            return parsed && r;
        }
    }
}
