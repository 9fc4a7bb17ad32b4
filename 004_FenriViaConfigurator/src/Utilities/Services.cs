namespace FenriVia.Configurator.Utilities
{
    using FenriVia.Configurator.Models;

    /// <summary>
    /// The web API service's operations as the advanced configuration calls them; they go to
    /// ServiceUtility and the web API's installator.
    /// </summary>
    public static class Services
    {
        public static bool IsUserAdministrator()
        {
            return ServiceUtility.IsUserAdministrator();
        }

        public static AppConfigModel GetAppConfigModel()
        {
            return new AppConfigModel();
        }

        public static bool IsServiceInstalled()
        {
            return new WebApiInstallator().IsInstalled();
        }

        /// <summary>Restarts the web API; empty when it runs again, else why not.</summary>
        public static string RebootService(out bool needRemoveService)
        {
            return new WebApiInstallator().Reboot(out needRemoveService);
        }
    }
}
