/*
 * Stores a version as a four-digit year plus a version number, parsed from and formatted to one
 * eight-character string.
 */
using System;

namespace WPF_Dispatch
{
    public struct TtpVersion
    {
        public int Anno;
        public int Versione;

        public void Set(string value)
        {
            try
            {
                // For "20160002", Anno is 2016 and Versione is 2; Get pads both back to
                // "20160002". Null, a string shorter than four characters, or non-digits fall back
                // to 2016 and 2.
                Anno = int.Parse(value.Substring(0, 4));
                Versione = int.Parse(value.Substring(4));
            }
            catch (Exception)
            {
                CGlobalLog.Globallog.Error($"{DateTime.Now} Decode TP version error, set default value to 20160002");
                Anno = 2016;
                Versione = 2;
            }
        }

        public string Get()
        {
            return $"{Anno:D4}{Versione:D4}";
        }
    }
}
