using System;
using System.Windows.Forms;

namespace RdpClient {
    static class Program {
        [STAThread]
        static void Main() {
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);
            Application.Run(new RdpClientForm());
        }
        
        /// <summary>
        /// Environment.Exit ends the process with this code even while the message loop is still
        /// running.
        /// </summary>
        public static void ExitApplication(int exitcode)
        {
            Environment.Exit(exitcode);
        }
    }
}
