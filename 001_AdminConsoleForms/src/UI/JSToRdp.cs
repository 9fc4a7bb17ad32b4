using System.Linq;
using Newtonsoft.Json.Linq;

namespace AdminConsole.UI
{
    public class Desktop
    {
        public string Name { get; set; }
    }

    /// <summary>One RDP session of a dispatcher, as its admin/?getrdplist and ?getrdp commands give it.</summary>
    public class JSToRdp
    {
        public JSToRdp(JToken rdp)
        {
            Rdpgui = (string)rdp["Rdpgui"];
            Tpsessionid = (string)rdp["Tpsessionid"];
            User = (string)rdp["Tplogin"];
            var desktops = rdp["Desktop"] as JArray ?? new JArray();
            Desktop = desktops.Select(d => new Desktop { Name = (string)d["Name"] }).ToArray();
            Numwa = (int?)rdp["Numwa"] ?? Desktop.Length;
        }

        /// <summary>Identity of the RDP session on the dispatcher.</summary>
        public string Rdpgui { get; private set; }

        /// <summary>The client session bound to it (used by getrdp and activewa).</summary>
        public string Tpsessionid { get; private set; }

        /// <summary>The login of the session's user.</summary>
        public string User { get; private set; }

        /// <summary>Number of workareas (desktops) open in the session.</summary>
        public int Numwa { get; private set; }

        public Desktop[] Desktop { get; private set; }
    }
}
