namespace SolraDex.AlyCE.ProjectGenerator.UserInterface.Properties
{
    using System.Drawing;
    using System.Globalization;
    using System.Resources;

    /// <summary>
    /// The texts of the tool (Resources.resx) and its icon (SolraDex.ico, a blank placeholder).
    /// </summary>
    internal class Resources
    {
        private static ResourceManager resourceMan;
        private static CultureInfo resourceCulture;

        internal static ResourceManager ResourceManager
        {
            get
            {
                return resourceMan ?? (resourceMan = new ResourceManager("SolraDex.AlyCE.ProjectGenerator.UserInterface.Properties.Resources", typeof(Resources).Assembly));
            }
        }

        internal static CultureInfo Culture
        {
            get { return resourceCulture; }
            set { resourceCulture = value; }
        }

        internal static Icon SolraDex
        {
            get
            {
                using (var stream = typeof(Resources).Assembly.GetManifestResourceStream("SolraDex.AlyCE.ProjectGenerator.UserInterface.Properties.SolraDex.ico"))
                    return new Icon(stream);
            }
        }

        internal static string AllComponentProcessing
        {
            get { return ResourceManager.GetString("AllComponentProcessing", resourceCulture); }
        }

        internal static string AllComponentsGenDesc
        {
            get { return ResourceManager.GetString("AllComponentsGenDesc", resourceCulture); }
        }

        internal static string AllComponentsGenTitle
        {
            get { return ResourceManager.GetString("AllComponentsGenTitle", resourceCulture); }
        }

        internal static string ApplicationStarted
        {
            get { return ResourceManager.GetString("ApplicationStarted", resourceCulture); }
        }

        internal static string ConfigSaved
        {
            get { return ResourceManager.GetString("ConfigSaved", resourceCulture); }
        }

        internal static string ConfigurationDescription
        {
            get { return ResourceManager.GetString("ConfigurationDescription", resourceCulture); }
        }

        internal static string ConfigurationTitle
        {
            get { return ResourceManager.GetString("ConfigurationTitle", resourceCulture); }
        }

        internal static string Exit
        {
            get { return ResourceManager.GetString("Exit", resourceCulture); }
        }

        internal static string GeneralOptionsDescription
        {
            get { return ResourceManager.GetString("GeneralOptionsDescription", resourceCulture); }
        }

        internal static string GeneralOptionsTitle
        {
            get { return ResourceManager.GetString("GeneralOptionsTitle", resourceCulture); }
        }

        internal static string Minimized
        {
            get { return ResourceManager.GetString("Minimized", resourceCulture); }
        }

        internal static string OperationCompleted
        {
            get { return ResourceManager.GetString("OperationCompleted", resourceCulture); }
        }

        internal static string Options
        {
            get { return ResourceManager.GetString("Options", resourceCulture); }
        }

        internal static string ShowOptions
        {
            get { return ResourceManager.GetString("ShowOptions", resourceCulture); }
        }

        internal static string SingleComponentProcessing
        {
            get { return ResourceManager.GetString("SingleComponentProcessing", resourceCulture); }
        }

        internal static string StartWithWin
        {
            get { return ResourceManager.GetString("StartWithWin", resourceCulture); }
        }

        internal static string WorkingComponentGenDesc
        {
            get { return ResourceManager.GetString("WorkingComponentGenDesc", resourceCulture); }
        }

        internal static string WorkingComponentGenTitle
        {
            get { return ResourceManager.GetString("WorkingComponentGenTitle", resourceCulture); }
        }

        internal static string WorkingComponentTitle
        {
            get { return ResourceManager.GetString("WorkingComponentTitle", resourceCulture); }
        }
    }
}
