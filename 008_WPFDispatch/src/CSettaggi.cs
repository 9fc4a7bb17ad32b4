/*
 * Holds the application settings in one static Settings instance and moves them between memory,
 * JSON and disk. Loaddati fills Settaggi either from a JSON string or from config.ini (decrypted)
 * or config.test (plain), and makes sure ImgSavePath exists. Save writes the reverse. The keyboard
 * helpers read the Languages entries, each a JSON object string, to pick a default hkb and load
 * its layout file. Save and both Loaddati overloads return false on success and true on failure.
 */
using System;
using System.IO;
using Newtonsoft.Json;
using System.Linq;
using Newtonsoft.Json.Linq;
using PellaLor;

namespace WPF_Dispatch
{
    internal static class CSettaggi
    {
        #region Fields (4) 

        /// <summary>
        /// Settaggi applicazione
        /// </summary>
        public static Settings Settaggi = new Settings();
        public static string KeybDefaultLayout = "";

        static string _fname = "";

        #endregion Fields 

        #region Methods (5) 
        public static string GetSerialize()
        {
            // Compact JSON of the current Settaggi; unlike Save, it is neither encrypted nor
            // written to a file.
            return JsonConvert.SerializeObject(Settaggi,Formatting.None);
        }
        public static string GetHKybDef()
        {
            // Each Languages value is parsed for its "def" and "hkb" properties; if several
            // entries are marked def, the last one enumerated wins because the loop keeps
            // overwriting keyb.
            string keyb = "";
            foreach (JObject jsk in Settaggi.Languages.Select(kv => JObject.Parse(kv.Value)).Where(jsk => jsk.Value<bool>("def")))
            {
                keyb = jsk.Value<string>("hkb");
            }

            try
            {
                // With no default entry, the first entry's hkb is used; any exception here, such
                // as no entry at index 0 or unparsable JSON, yields an empty string.
                if (String.IsNullOrEmpty(keyb))
                    keyb = JObject.Parse(Settaggi.Languages[0]).Value<string>("hkb");
            }
            catch (Exception )
            {
                keyb = "";
            }
            return keyb;
        }
        public static string LoadKeybDefaultLayout()
        {
            string hkb = GetHKybDef();

            // An empty hkb means no layout can be chosen, so no file is looked up.
            if (hkb!= "" )
              return LoadKeybLayout(hkb);
            
            return "";
        }

        public static string LoadKeybLayout(string hkb)
        {
            string layoutstring = "";
            // VBRPath is joined without a separator, so it must end with one: VBRPath "C:\App\"
            // and hkb "it" give "C:\App\Keyboard\it.cfg". An unset variable leaves the relative
            // path "Keyboard\it.cfg".
            string filename = System.Environment.GetEnvironmentVariable("VBRPath") + "Keyboard" + "\\"+ hkb +".cfg";

            // A missing file and a read error both return an empty string; only the read error is
            // logged.
            if (File.Exists(filename))
            {
                // Create an instance of StreamReader to read from a file
                // The using statement also closes the StreamReader.
                try
                {
                    using (StreamReader sr = new StreamReader(filename))
                    {
                         layoutstring = sr.ReadToEnd();
                    }
                }
                catch (Exception ex)
                {
                    CGlobalLog.Globallog.Log(NLog.LogLevel.Error, "LoadKeybLayout : " + ex.Message);
                }
            }
            return layoutstring;
        }
        /// <summary>
        /// Salvataggi settaggi
        /// </summary>
        /// <param name="test">Salva nella directory di test</param>
        /// <returns></returns>
        public static bool Save(bool test = false)
        {
            try
            {
                // Both file names are relative to the current working directory.
                string fs= test ? ".\\config.test" : ".\\config.ini";   
                // Create an instance of StreamWriter to write to a file.
                string jsonstring = JsonConvert.SerializeObject(Settaggi);
                // Only config.ini is written encrypted; config.test is written as plain JSON.
                if (!test) jsonstring = CryptonEncDec.Encrypt(jsonstring, "<ENCRYPTION_KEY>");
                // Create an instance of StreamWriter to write to a file.
                using (StreamWriter sw = new StreamWriter(fs))
                {
                    sw.Write(jsonstring);
                }

                // False means success; an exception while serializing, encrypting or writing is
                // logged and returns true.
                return false;

            }
            catch (Exception ex)
            {
                CGlobalLog.Globallog.Log(NLog.LogLevel.Error, ex.Message);
                return true;
            }
        }

        /// <summary>
        /// Caricamento dati applicazione
        /// </summary>
        /// <param name="newcfg">Configurazione in formato JSON</param>
        /// <returns></returns>
        ///
        public static bool Loaddati(string newcfg)
        {
            // Starts as true, so an empty or null newcfg reports failure and leaves Settaggi
            // untouched.
            bool ret = true;
            try // caricamento settaggi
            {
                if (!String.IsNullOrEmpty(newcfg))
                {
                    try
                    {
                        string jsonstring = newcfg;
                        // Settaggi is replaced only when deserialization succeeds; if it throws,
                        // the previous settings stay in place.
                        Settaggi = JsonConvert.DeserializeObject<Settings>(jsonstring);
                        if (!Directory.Exists(Settaggi.ImgSavePath)) Directory.CreateDirectory(Settaggi.ImgSavePath);

                        ret = false;
                    }
                    catch (Exception ex)
                    {
                        CGlobalLog.Globallog.Log(NLog.LogLevel.Error, ex.Message);
                        ret = true;
                    }
                }
            }
            catch // Settings Read Error
            {
                CGlobalLog.Globallog.Log(NLog.LogLevel.Error, "Caricamento configurazione: Open SETTAGGI Error!!");
            }
            return ret;
        }
    
        public static bool Loaddati(bool test)
        {
            bool ret = true;
            try // caricamento settaggi
            {
                // _fname keeps the path chosen by the most recent call.
                _fname = test ? ".\\config.test" : ".\\config.ini";                    
                
                // When the file is absent, the method returns true and Settaggi is left unchanged.
                if (File.Exists(_fname))
                {
                    try
                    {
                        string jsonstring;
                        // Create an instance of StreamReader to read from a file
                        // The using statement also closes the StreamReader.
                        using (StreamReader sr = new StreamReader(_fname))
                        {
                            jsonstring = sr.ReadToEnd();
                        }
                        // This mirrors Save, which encrypts only config.ini with the same key.
                        if (!test) jsonstring = CryptonEncDec.Decrypt(jsonstring, "<ENCRYPTION_KEY>");
                        Settaggi = JsonConvert.DeserializeObject<Settings>(jsonstring);
                        if (!Directory.Exists(Settaggi.ImgSavePath)) Directory.CreateDirectory(Settaggi.ImgSavePath);

                        ret = false;
                    }
                    catch (Exception ex)
                    {
                        CGlobalLog.Globallog.Log(NLog.LogLevel.Error, ex.Message);
                        ret = true;
                    }
                }
            }
            catch // Settings Read Error
            {
                CGlobalLog.Globallog.Log(NLog.LogLevel.Error, "Caricamento configurazione: Open SETTAGGI Error!!");
            }

            return ret;
        }

        #endregion Methods 
    }
}
