using System;
using System.Net;
using System.Windows.Forms;
using AdminConsole.Forms;

namespace AdminConsole
{
    internal static class Program
    {
        [STAThread]
        private static void Main()
        {
            // The console's list and session requests (frmMain's LoadRdpList, tUpd_Tick) leave their
            // answers open, each holding a connection to its host: no limit on them, so that every
            // reconnect and poll gets one (Mono's default is two per host).
            ServicePointManager.DefaultConnectionLimit = int.MaxValue;
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);
            Application.Run(new frmMain());
        }
    }
}
