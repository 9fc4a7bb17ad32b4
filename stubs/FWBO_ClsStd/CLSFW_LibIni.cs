// Stand-in for the VB6 COM server FWBO_ClsStd, found by its ProgId FWBO_ClsStd.CLSFW_LibIni: the
// framework's reader of its INI file. Written from its caller, the upgrade wizard of 027 (FRM_SETUP's
// connection panel: GetIni("LANDATIA.INI"), then GetError, GetOwnerName, GetOwnerPwd, GetServerName), and
// from the file as the setup (021, WriteIniINFO) writes it: [Datasource] SERVER_name, [Database] Owner_name
// and Owner_pwd. A bare file name is looked for beside this library, as the VB6 library finds it beside
// itself in the framework's folder (FRAMEWORK\EXE); here the library sits in the program's own folder.
// Sections and keys are matched without regard to case, values are trimmed and handed on as stored: the
// owner password stays as the setup encrypted it, nothing is decoded. GetError is true when the file or
// one of these keys is missing. Members: those the caller uses.
using System;
using System.Collections.Generic;
using System.IO;
using System.Runtime.InteropServices;

namespace FWBO_ClsStd
{
    [ProgId("FWBO_ClsStd.CLSFW_LibIni")]
    public class CLSFW_LibIni
    {
        private readonly Dictionary<string, string> _values = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);

        /// <summary>Reads the INI file (a bare name: beside this library).</summary>
        public void GetIni(string fileName)
        {
            _values.Clear();
            var path = Path.IsPathRooted(fileName) ? fileName : Path.Combine(Path.GetDirectoryName(typeof(CLSFW_LibIni).Assembly.Location), fileName);
            GetError = !File.Exists(path);
            if (GetError) return;
            var section = "";
            foreach (var raw in File.ReadAllLines(path))
            {
                var line = raw.Trim();
                if (line.StartsWith("[") && line.EndsWith("]"))
                {
                    section = line.Substring(1, line.Length - 2).Trim();
                    continue;
                }
                var equal = line.IndexOf('=');
                if (equal <= 0 || line.StartsWith(";")) continue;
                var key = section + "\\" + line.Substring(0, equal).Trim();
                if (!_values.ContainsKey(key)) _values[key] = line.Substring(equal + 1).Trim();
            }
            GetError = !(_values.ContainsKey("Database\\Owner_name") && _values.ContainsKey("Database\\Owner_pwd") && _values.ContainsKey("Datasource\\SERVER_name"));
        }

        public bool GetError { get; private set; } = true;

        public string GetOwnerName => Value("Database\\Owner_name");

        public string GetOwnerPwd => Value("Database\\Owner_pwd");

        public string GetServerName => Value("Datasource\\SERVER_name");

        private string Value(string key) => _values.TryGetValue(key, out var value) ? value : "";
    }
}
