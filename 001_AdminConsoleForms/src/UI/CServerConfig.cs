using System;
using System.IO;
using System.Net;

namespace AdminConsole.UI
{
    /// <summary>The master the console is connected to ("host:port").</summary>
    public static class CServerConfig
    {
        public static string Server = "";

        /// <summary>
        /// Asks the master for its configuration of remote servers; false when it answered, true
        /// when it could not be reached.
        /// </summary>
        public static bool getcfg()
        {
            try
            {
                var text = Http.Get(string.Format("http://{0}/master/admin?getremoteserverlist", Server));
                return string.IsNullOrEmpty(text);
            }
            catch (Exception)
            {
                return true;
            }
        }
    }

    internal static class Http
    {
        /// <summary>The body of a GET, as text.</summary>
        public static string Get(string url)
        {
            var request = (HttpWebRequest)WebRequest.Create(url);
            request.Timeout = Constants.Httptimeout;
            using (var response = (HttpWebResponse)request.GetResponse())
            using (var reader = new StreamReader(response.GetResponseStream()))
                return reader.ReadToEnd();
        }
    }
}
