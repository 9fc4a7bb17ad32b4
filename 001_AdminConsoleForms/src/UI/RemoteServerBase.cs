using System;
using System.Windows.Forms;
using Newtonsoft.Json.Linq;

namespace AdminConsole.UI
{
    /// <summary>A dispatcher listed by the master, with the RDP sessions it reports.</summary>
    public class RemoteServerBase
    {
        /// <param name="json">An entry of the master's server list (Description, BaseUri, ...).</param>
        public RemoteServerBase(string json)
        {
            var server = JObject.Parse(json);
            Description = (string)server["Description"] ?? (string)server["description"];
            BaseUri = (string)server["BaseUri"] ?? (string)server["baseUri"] ?? "";
            if (BaseUri.Length > 0 && !BaseUri.EndsWith("/", StringComparison.Ordinal)) BaseUri += "/";
            Uri uri;
            ServerEndPoint = (string)server["ipServer"] ?? (Uri.TryCreate(BaseUri, UriKind.Absolute, out uri) ? uri.Authority : BaseUri);
            Status = (string)server["Status"] ?? "?";
        }

        public string Description { get; private set; }

        /// <summary>The dispatcher's web address, where its admin/ commands are.</summary>
        public string BaseUri { get; private set; }

        public string ServerEndPoint { get; private set; }

        public string Status { get; private set; }

        /// <summary>
        /// Adds a node per session ("User: name", keyed by its Rdpgui, with its workareas under "WA") to
        /// the server's node, from the dispatcher's getrdplist; the status shows whether it answered.
        /// </summary>
        public void UpdateTree(TreeNode serverNode)
        {
            serverNode.Nodes.Clear();
            try
            {
                var list = JObject.Parse(Http.Get(BaseUri + "admin/?getrdplist"));
                var sessions = (JArray)list["rdplist"];
                foreach (var item in sessions)
                {
                    var rdp = new JSToRdp(item);
                    var node = serverNode.Nodes.Add(rdp.Rdpgui, "User: " + rdp.User);
                    node.Tag = rdp;
                    node.ContextMenuStrip = Constants.ContextMenuStrip;
                    if (Constants.StdFont != null) node.NodeFont = Constants.StdFont;
                    node.Nodes.Add("WA", string.Format("Workarea: {0}", rdp.Numwa));
                }
                Status = string.Format("online, {0} sessioni", sessions.Count);
            }
            catch (Exception)
            {
                Status = "offline";
            }
            serverNode.Text = string.Format("{0} - ({1})", Description, Status);
        }
    }
}
