using System;
using System.Drawing;
using System.Windows.Forms;

namespace WPF_Dispatch.SplashScreen
{
    /// <summary>The start-up window shown while the RDP sessions load; it closes itself after a minute at most.</summary>
    internal class SplashScreen : Form
    {
        private static SplashScreen _form;
        private readonly Label _status = new Label { Dock = DockStyle.Bottom, Height = 24, TextAlign = ContentAlignment.MiddleCenter };
        private readonly Timer _timeout = new Timer { Interval = 60000 };

        private SplashScreen()
        {
            FormBorderStyle = FormBorderStyle.FixedSingle;
            ControlBox = false;
            StartPosition = FormStartPosition.CenterScreen;
            ShowInTaskbar = false;
            Size = new Size(360, 120);
            Text = Application.ProductName;
            Controls.Add(new Label { Dock = DockStyle.Fill, Text = "Avvio Dispatcher...", TextAlign = ContentAlignment.MiddleCenter });
            Controls.Add(_status);
            _timeout.Tick += (s, e) => Close();
            _timeout.Start();
            FormClosed += (s, e) =>
            {
                _timeout.Dispose();
                _form = null;
            };
        }

        public static void ShowSplashScreen()
        {
            if (_form != null) return;
            _form = new SplashScreen();
            _form.Show();
        }

        public static void SetStatus(string text)
        {
            var form = _form;
            if (form == null) return;
            if (form.InvokeRequired) form.BeginInvoke(new Action(() => form._status.Text = text));
            else form._status.Text = text;
        }

        public static void CloseForm()
        {
            var form = _form;
            if (form == null) return;
            if (form.InvokeRequired) form.BeginInvoke(new Action(form.Close));
            else form.Close();
        }
    }
}
