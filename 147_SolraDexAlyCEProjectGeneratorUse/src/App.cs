namespace SolraDex.AlyCE.ProjectGenerator.UserInterface
{
    using System;
    using System.ComponentModel.Composition.Hosting;
    using System.Windows;
    using Services;

    /// <summary>
    /// The tool's application: the parts of this assembly are composed, then the main window
    /// (exported as "MainWindow") is shown.
    /// </summary>
    public class App : Application
    {
        [STAThread]
        public static void Main()
        {
            var app = new App();
            var container = new CompositionContainer(new AssemblyCatalog(typeof(App).Assembly));
            ServiceLocator.Instance.InitializeWith(container);
            var mainWindow = container.GetExportedValue<Window>("MainWindow");
            app.Run(mainWindow);
        }
    }
}
