/*
 * Entry point that runs the dispatcher form in a WinForms message loop. When the process is
 * interactive, it first checks that it runs as Administrator and that the named Windows service is
 * not already running.
 */
using System;
using System.Windows.Forms;
using System.Security.Principal;
using AltaBex.Utilities;

namespace WPF_Dispatch
{
    static class Program
    {
        /// <summary>
        /// Punto di ingresso principale dell'applicazione.
        /// </summary>
        [STAThread]
        static void Main()
        {
            // Both checks apply only to an interactive process. Either failure shows a warning box
            // and exits before any form is created.
            if (Environment.UserInteractive)
            {
                if (new WindowsPrincipal(WindowsIdentity.GetCurrent()).IsInRole(WindowsBuiltInRole.Administrator) == false)
                {
                    MessageBox.Show("Il Disaptcher deve essere avviato come Amministratore.", "Avviso", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                    return;
                }
                if (Services.ChkServiceIsRun("APDispatcher"))
                {
                    MessageBox.Show("Il Disaptcher risulta già avviato come servizio.\nPer continuare è necessario arrestare il servizio.",
                        "Avviso", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                    return;
                }
            }

            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);
            var form = new DispatcherForm();
            Application.Run(form);
            // This call runs only after Application.Run returns, once the form's message loop has
            // ended, and closes the form's servers.
            form.CloseServers();
        }
    }
}
