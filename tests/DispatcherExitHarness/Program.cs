// Helper of Dispatcher.Tests: starts the dispatcher (008) of its own folder through its Program.Main
// and, when a line comes on standard input, chooses File -> Exit in its window as a user would.
using System;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;

internal static class DispatcherExitHarness
{
    [STAThread]
    private static void Main()
    {
        var dispatcher = Assembly.LoadFrom(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "WPFDispatch.exe"));
        new Thread(() =>
        {
            Console.ReadLine();
            // The web server may answer before the window is shown.
            Form form;
            while ((form = Application.OpenForms.Cast<Form>().SingleOrDefault(f => f.GetType().Name == "DispatcherForm")) == null) Thread.Sleep(100);
            var exit = (ToolStripMenuItem)form.GetType().GetField("exitToolStripMenuItem", BindingFlags.Instance | BindingFlags.NonPublic).GetValue(form);
            form.BeginInvoke((Action)exit.PerformClick);
        }) { IsBackground = true }.Start();
        dispatcher.EntryPoint.Invoke(null, null);
    }
}
