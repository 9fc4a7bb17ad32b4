// Missing own code, written from its callers (CLSFW_STATUTILS.GetBuild): reads one value of an INI file
// ("[Section]" lines and "Key=Value" lines; ';' starts a comment line).
using System;
using System.IO;

namespace Solradex.Alyante.Stats.Utils
{
    public class IniFile
    {
        private readonly string _path;

        public IniFile(string path)
        {
            _path = path;
        }

        /// <summary>The value of Key in Section (names compared without case); "" when either is missing.</summary>
        public string Read(string key, string section)
        {
            string current = null;
            foreach (string raw in File.ReadAllLines(_path))
            {
                string line = raw.Trim();
                if (line.Length == 0 || line.StartsWith(";")) continue;
                if (line.StartsWith("[") && line.EndsWith("]"))
                {
                    current = line.Substring(1, line.Length - 2).Trim();
                    continue;
                }
                int eq = line.IndexOf('=');
                if (eq > 0 && string.Equals(current, section, StringComparison.OrdinalIgnoreCase)
                    && string.Equals(line.Substring(0, eq).Trim(), key, StringComparison.OrdinalIgnoreCase))
                    return line.Substring(eq + 1).Trim();
            }
            return "";
        }
    }
}
