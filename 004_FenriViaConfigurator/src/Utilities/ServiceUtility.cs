namespace FenriVia.Configurator.Utilities
{
    using System;
    using System.Collections.Generic;
    using System.Net;
    using System.Security.Principal;
    using System.Windows;
    using FenriVia.Configurator.Models;
    using FenriVia.Configurator.Repositories;
    using SolraDex.AlyCE.EventServices.Base;

    /// <summary>
    /// Service helpers of the configurator: startup modes, administrator check, loading of the
    /// web API and JalvotroMonitor configurations and the login to the web API.
    /// </summary>
    public static class ServiceUtility
    {
        /// <summary>Start types of a Windows service, as sc.exe names them.</summary>
        public enum ScStartupMode
        {
            Auto,
            DelayedAuto,
            Demand,
            Disabled
        }

        /// <summary>The startup modes offered for installation; the first is the default.</summary>
        public static readonly IList<BootModeModel> BootsMode = new List<BootModeModel>
        {
            new BootModeModel { Description = "Automatico", ScValue = ScStartupMode.Auto },
            new BootModeModel { Description = "Automatico (avvio ritardato)", ScValue = ScStartupMode.DelayedAuto },
            new BootModeModel { Description = "Manuale", ScValue = ScStartupMode.Demand },
            new BootModeModel { Description = "Disabilitato", ScValue = ScStartupMode.Disabled }
        };

        /// <summary>
        /// True while the web API runs in a console (not as a service): the service checks are
        /// skipped. Switched with the hidden menu items (Ctrl+Shift+F1).
        /// </summary>
        public static bool IsServiceInConsoleMode { get; set; }

        public static bool IsUserAdministrator()
        {
            try
            {
                using (var identity = WindowsIdentity.GetCurrent())
                    return new WindowsPrincipal(identity).IsInRole(WindowsBuiltInRole.Administrator);
            }
            catch (Exception)
            {
                return false;
            }
        }

        public static WebApiConfigModel LoadWebApiConfigModel()
        {
            return new WebApiConfigModel();
        }

        private static GMESetting _gmeSetting;

        /// <summary>
        /// The JalvotroMonitor settings (program folder; empty settings when the file is missing),
        /// read once and again when reload is true.
        /// </summary>
        public static GMEConfigModel LoadGMEConfigModel(bool reload)
        {
            if (reload || _gmeSetting == null)
                _gmeSetting = EventServiceUtility.LoadServiceSettings<GMESetting>();
            return new GMEConfigModel(_gmeSetting);
        }

        /// <summary>
        /// Checks that the web API accepts the stored credentials; while it refuses them (401), asks
        /// the operator for new ones. False when the operator gives up or the service can't be reached.
        /// </summary>
        public static bool TryAuthenticate(Window owner)
        {
            var repository = new UsersRepository();
            while (true)
            {
                try
                {
                    repository.List();
                    return true;
                }
                catch (ResponseException ex)
                {
                    if (ex.StatusCode != HttpStatusCode.Unauthorized)
                    {
                        MessageBox.Show(owner, ex.Message, "Errore", MessageBoxButton.OK, MessageBoxImage.Error);
                        return false;
                    }
                }

                var dialog = new UserCredentialsDialog { Owner = owner };
                dialog.UserName = Convert.ToString(Properties.Settings.Default[RestHelper.WebApiUsernameKey]);
                var result = dialog.ShowDialog();
                if (!result.HasValue || !result.Value)
                    return false;

                RestHelper.SetCredentials(dialog.UserName, dialog.UserPassword);
            }
        }
    }
}
