using System;
using System.Drawing;
using System.Windows.Forms;

namespace AdminConsole.UI
{
    /// <param name="e">The letters typed so far; empty when the keyboard was cleared.</param>
    public delegate void FindLetteraEventHandler(object sender, string e);

    /// <summary>On-screen keyboard that types the first letters of a user name to look for.</summary>
    public class keyboard : UserControl
    {
        private const string Keys = "ABCDEFGHIJKLMNOPQRSTUVWXYZ";
        private readonly FlowLayoutPanel _keys = new FlowLayoutPanel { Dock = DockStyle.Fill, Margin = Padding.Empty, Padding = Padding.Empty };
        private string _typed = "";

        public event FindLetteraEventHandler FindLetter;

        public keyboard()
        {
            foreach (var letter in Keys)
                AddKey(letter.ToString(), letter.ToString());
            AddKey("\u2190", "back");
            AddKey("C", "clear");
            Controls.Add(_keys);
        }

        /// <summary>Forgets the letters typed (without a search).</summary>
        public void ResetTastiera()
        {
            _typed = "";
        }

        private void AddKey(string text, string command)
        {
            var key = new Button
            {
                Text = text,
                Tag = command,
                Size = new Size(24, 24),
                Margin = Padding.Empty,
                FlatStyle = FlatStyle.Flat,
                Font = new Font(FontFamily.GenericSansSerif, 7f),
                Name = "key" + command
            };
            key.Click += OnKey;
            _keys.Controls.Add(key);
        }

        private void OnKey(object sender, EventArgs e)
        {
            var command = (string)((Button)sender).Tag;
            if (command == "clear") _typed = "";
            else if (command == "back") _typed = _typed.Length > 0 ? _typed.Substring(0, _typed.Length - 1) : "";
            else _typed += command;
            FindLetter?.Invoke(this, _typed);
        }
    }
}
