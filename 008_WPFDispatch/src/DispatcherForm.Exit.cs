using System.Windows.Forms;

namespace WPF_Dispatch
{
    public partial class DispatcherForm
    {
        /// <summary>
        /// Mono's Application.Exit (File -> Exit) raises FormClosing but not FormClosed: when the
        /// servers are still started (RestartServer set), the form's closing handler stops them and
        /// tells the master here. Program.Main calls it after Application.Run.
        /// </summary>
        internal void CloseServers()
        {
            if (WpfGlobal.RestartServer != null) DispatcherForm_FormClosed(this, new FormClosedEventArgs(CloseReason.ApplicationExitCall));
        }
    }
}
