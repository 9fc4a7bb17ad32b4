/*
 * Code-behind for the environments page. It attaches a view model to the page and, when no
 * environments file exists yet, creates one from the INI-based authentication settings. It also
 * keeps the database password box in step with the selected environment. Navigation and typing
 * both fire the same password-change handler, so the handler tells them apart by inspecting the
 * call stack. On navigation it stores the model's password, and Refresh writes it back through
 * SetPassword.
 */
using FenriVia.Configurator.ViewModels;
using FenriVia.Configurator.ViewModels.Base;
using SolnoVio.Core.Authentication.Infrastructure.DataBase;
using SolnoVio.Core.Authentication.Infrastructure.DataBase.Model;
using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Windows.Controls;
using System.Windows.Input;
using SolraDex.AlyCE.IO.Environments;

namespace FenriVia.Configurator
{
    /// <summary>
    /// Interaction logic for EnvsConfigurationPage.xaml
    /// </summary>
    public partial class EnvsConfigurationPage : Page, ICanRefreshData, ICanUpdatePassword
    {
        /// <summary>
        /// Password saved while navigation is resetting the box. It is non-null only until Refresh
        /// passes it to SetPassword, which clears it.
        /// </summary>
        private string _navigationPassword;
        private readonly IUIService _service;

        public EnvsConfigurationPage()
        {
            InitializeComponent();
            // In the designer no service or view model is created, so the page shows without data.
            if (System.ComponentModel.DesignerProperties.GetIsInDesignMode(this))
                return;
            _service = new UIService(this);
            var vm = new EnvsConfigurationViewModel(_service, this);
            this.DataContext = vm;

            // Runs after the service exists, so a write failure can be reported through _service.
            TryCreateEnvironmentsFileStorage();
        }

        void TryCreateEnvironmentsFileStorage()
        {
            string envsFilePath = Path.Combine(AppDomain.CurrentDomain.BaseDirectory,
                EnvironmentFactory.EnvironmentsFileName);
            // The file sits next to the executable, and an existing one is never overwritten from
            // the INI source.
            if (File.Exists(envsFilePath))
                return;

            var authEnvs = FileAuthStorage.TryLoadEnvironmentsFromIniFile();
            if (authEnvs == null || !authEnvs.Any())
                return;

            IEnvironmentFactory envFactory = new EnvironmentFactory();
            IEnvironmentRepository envRepository = envFactory.CreateRepository(null);

            var data = authEnvs
                .Select(x => new EnvironmentModel()
                {
                    Id = x.Id,
                    Description = x.Description,
                    IsProduction = x.IsProduction,
                    ConnectionString = x.ConnectionString,
                    Scope = x.Scope
                });
            // Select is lazy, so each model is built as Any reaches it. Any stops at the first
            // failed Publish, and entries with Id 1 or lower are skipped without publishing.
            // Example: with Ids 1, 2 and 3, if 2 fails then 1 and 3 are not written and one error
            // is shown.
            bool gotError = data.Any(x => x.Id > 1 && !envRepository.Publish(x, true));
            if (gotError)
            {
                string errorMsg = "Errore routine di scrittura file XML degli ambienti";
                _service.ShowError(errorMsg);
            }
        }

        public void Refresh()
        {
            var vm = (EnvsConfigurationViewModel)this.DataContext;
            vm.Refresh(false);
            // The saved password is applied after the view model refresh, so the refresh does not
            // replace what ends up in the box.
            if (_navigationPassword != null)
                ((ICanUpdatePassword)this).SetPassword(_navigationPassword);
        }

        void ICanUpdatePassword.SetPassword(string password)
        {
            pbDatabase.Password = password;
            _navigationPassword = null;
        }

        private void PasswordBox_PasswordChanged(object sender, System.Windows.RoutedEventArgs e)
        {
            if (this.DataContext == null)
                return;
            var stackTrace = new StackTrace();
            // A frame named Navigate on the stack marks the change as caused by page navigation
            // rather than by the user typing.
            StackFrame isCalledFromNavigationFrame = stackTrace.GetFrames()
                .FirstOrDefault(x => string.Equals(x.GetMethod().Name, "Navigate"));
            var vm = (EnvsConfigurationViewModel)this.DataContext;
            if (isCalledFromNavigationFrame != null)
            {
                if (vm.SelectedEnv == null)
                    return;
                // Keeps the model's password instead of overwriting it with whatever navigation
                // left in the box.
                _navigationPassword = vm.SelectedEnv.Password;
            }
            else
            {
                vm.SelectedEnv.Password = ((PasswordBox)sender).Password;
            }
        }

        private void PreviewKeyDownEmptySpace(object sender, KeyEventArgs e)
        {
            // Marking the space key handled keeps spaces out of the field.
            if (e.Key == Key.Space) e.Handled = true;
        }
    }
}
