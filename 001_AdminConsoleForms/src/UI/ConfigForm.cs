using System;
using System.Windows.Forms;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace AdminConsole.UI
{
    /// <summary>
    /// The configuration of the dispatcher at CServerConfig.Server, through its admin/ commands:
    /// getconfig reads it, setconfig loads the edited text, saveconfig stores it.
    /// </summary>
    public class ConfigForm : Form
    {
        private readonly TextBox _config = new TextBox { Multiline = true, ScrollBars = ScrollBars.Both, Dock = DockStyle.Fill, WordWrap = false, Name = "txtConfig" };
        // A strip of its own above the buttons, wide as the window and three lines high, so that a
        // long message (a JSON error) wraps inside it.
        private readonly Label _status = new Label { Dock = DockStyle.Bottom, Height = 48, Name = "lblStatus", Padding = new Padding(4, 2, 4, 2) };

        public ConfigForm()
        {
            Text = "Configurazione server " + CServerConfig.Server;
            Width = 600;
            Height = 500;
            var buttons = new FlowLayoutPanel { Dock = DockStyle.Bottom, Height = 34, FlowDirection = FlowDirection.RightToLeft };
            var close = new Button { Text = "Chiudi", Name = "btnClose" };
            close.Click += (s, e) => Close();
            var save = new Button { Text = "Salva", Name = "btnSave" };
            save.Click += (s, e) => Command("saveconfig", "false");
            var apply = new Button { Text = "Applica", Name = "btnApply" };
            apply.Click += (s, e) => Apply();
            buttons.Controls.AddRange(new Control[] { close, save, apply });
            Controls.Add(_config);
            Controls.Add(_status);
            Controls.Add(buttons);
            Load += (s, e) => Reload();
        }

        private string BaseUri
        {
            get { return string.Format("http://{0}/", CServerConfig.Server); }
        }

        public void Reload()
        {
            try
            {
                _config.Text = JToken.Parse(Http.Get(BaseUri + "admin/?getconfig")).ToString(Formatting.Indented);
                _status.Text = "Configurazione letta";
            }
            catch (Exception ex)
            {
                _status.Text = "Errore lettura: " + ex.Message;
            }
        }

        private void Apply()
        {
            string json;
            try
            {
                json = JToken.Parse(_config.Text).ToString(Formatting.None);
            }
            catch (Exception ex)
            {
                _status.Text = "JSON non valido: " + ex.Message;
                return;
            }
            Command("setconfig", json);
        }

        private void Command(string command, string value)
        {
            try
            {
                _status.Text = Http.Get(string.Format("{0}admin/?{1}={2}", BaseUri, command, Uri.EscapeDataString(value)));
            }
            catch (Exception ex)
            {
                _status.Text = "Errore: " + ex.Message;
            }
        }
    }
}
