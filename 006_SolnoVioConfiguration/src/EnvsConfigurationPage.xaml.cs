/*
 * Hosts the environments configuration view. The constructor binds an EnvsConfigurationViewModel
 * and, if no environments file exists beside the executable, publishes environments loaded from
 * the INI auth storage. A password typed into the box is copied onto the selected environment.
 * While a Navigate call is on the stack, the environment's stored password is instead parked in
 * _navigationPassword. Refresh later writes it back into the box through SetPassword.
 */
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using SolnoVio.Configuration.ViewModels;
using SolnoVio.Configuration.ViewModels.Base;
using SolnoVio.Core.Authentication.Infrastructure.DataBase;
using SolraDex.AlyCE.IO.Environments;

namespace SolnoVio.Configuration
{
	public partial class EnvsConfigurationPage : ICanRefreshData, ICanUpdatePassword
	{
		/// <summary>
		/// Password captured during navigation; null means Refresh has nothing to restore.
		/// </summary>
		private string _navigationPassword;
        private readonly IUIService _service;

		public EnvsConfigurationPage()
		{
			InitializeComponent();

            if (DesignerProperties.GetIsInDesignMode(this))
			{
				return;
			}

            _service = new UIService(this);

			var vm = new EnvsConfigurationViewModel(_service, this);

			DataContext = vm;

            TryCreateEnvironmentsFileStorage();
        }

	    private void TryCreateEnvironmentsFileStorage()
	    {
	        // An existing environments file ends the import, as does a null or empty INI load.
	        if (File.Exists(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, EnvironmentFactory.EnvironmentsFileName))) return;

	        var loadedAuthEnvsBeforeIni = FileAuthStorage.TryLoadEnvironmentsFromIniFile();

	        if (loadedAuthEnvsBeforeIni == null || !loadedAuthEnvsBeforeIni.Any()) return;

	        IEnvironmentFactory envFactory = new EnvironmentFactory();

	        var repository = envFactory.CreateRepository(null);

	        // Each entry with Id above 1 is published. Any stops at the first Publish that returns
	        // false. For example, with Ids 1, 2 and 3 and a failure on 2: entry 1 is skipped, 2
	        // fails, 3 is never attempted, and the error is shown.
	        var areEnvironmentsCreated =
                loadedAuthEnvsBeforeIni.Select(x => new EnvironmentModel
                                                        {
                                                            Id = x.Id,
                                                            Description = x.Description,
                                                            IsProduction = x.IsProduction,
                                                            ConnectionString = x.ConnectionString,
                                                            Scope = x.Scope
                                                        })
                                        .Where(x => x.Id > 1)
                                        .Where(x => !repository.Publish(x, true))
                                        .Any();

	        if (!areEnvironmentsCreated) return;

	        const string ErrorMessage = "Errore routine di scrittura file XML degli ambienti";

	        _service.ShowError(ErrorMessage);
	    }

	    public void Refresh()
		{
			((EnvsConfigurationViewModel) DataContext).Refresh(false);

			if (_navigationPassword == null) return;

			((ICanUpdatePassword) this).SetPassword(_navigationPassword);
		}

		void ICanUpdatePassword.SetPassword(string password)
		{
			pbDatabase.Password = password;
			// Clearing the pending value keeps a later Refresh from applying it again.
			_navigationPassword = null;
		}

		private void PasswordBox_PasswordChanged(object sender, RoutedEventArgs e)
		{
			if (DataContext == null) return;

			// Navigation is detected by method name on the call stack.
			var calledByNavigateMethod = new StackTrace().GetFrames().FirstOrDefault(x => String.Equals(x.GetMethod().Name, @"Navigate"));

			var vm = (EnvsConfigurationViewModel) DataContext;

			// While navigating, the box's content is not copied; the environment's own password is
			// kept for Refresh to put back.
			if (calledByNavigateMethod != null)
			{
				if (vm.SelectedEnv == null) return;

				_navigationPassword = vm.SelectedEnv.Password;

				return;
			}
			
			vm.SelectedEnv.Password = ((PasswordBox) sender).Password;
		}

		private void PreviewKeyDownEmptySpace(object sender, KeyEventArgs e)
		{
			// Handling Space in the preview phase stops the keystroke before it reaches the target
			// control.
			if (e.Key != Key.Space) return;

			e.Handled = true;
		}
	}
}
