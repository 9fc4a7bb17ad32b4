/*
 * Keeps a list of host strings in a Stack and mirrors it to a JSON array file beside the
 * executable. The constructor loads that file, SaveHistory replaces the whole list, AddToHistory
 * pushes a value not yet present and rewrites the file, and GetHistory returns the most recently
 * pushed entries first.
 */
using Newtonsoft.Json;
using System;
using System.Collections;
using System.IO;

namespace AdminConsole.Forms
{
    class HostHistory
    {

        readonly Stack _history;
        readonly string _fname = @"app.local.cfg";

        public HostHistory()
        {
            _fname = System.AppDomain.CurrentDomain.BaseDirectory + @"app.local.cfg";
            _history = new Stack(10);
            if (File.Exists(_fname))
            {
                // Any read or parse failure is ignored, leaving the history empty or holding only
                // the entries pushed before the failure.
                try
                {
                    var cont = File.ReadAllText(_fname);
                    dynamic dobj = JsonConvert.DeserializeObject(cont);
                    // Array elements are pushed in file order, so for ["a","b"] the value "b" ends
                    // on top and GetHistory returns "b" first.
                    foreach (var i in dobj)
                    {
                        _history.Push(i.Value);
                    }
                }
                catch (Exception)
                {
                }
            }
        }

        public void SaveHistory(string[] newval)
        {
            _history.Clear();
            foreach (var s in newval)
            {
                _history.Push(s);
            }
            string toConf = JsonConvert.SerializeObject(newval, Formatting.None);
            File.WriteAllText(_fname, toConf);
        }


        public object[] GetHistory()
        {
            return _history.ToArray();
        }

        public void AddToHistory(string value)
        {
            // A value already in the history is not pushed again, and the file is not rewritten.
            if (!_history.Contains(value))
            {
                _history.Push(value);
                string aconf = JsonConvert.SerializeObject(_history, Formatting.None);
                File.WriteAllText(_fname, aconf);
            }
        }

    }
}
