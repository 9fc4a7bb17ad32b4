/*
 * Hosts the user authorization view. It binds a UsersAuthorizationViewModel, reloads it on
 * Refresh, limits typed input to digits and blocks spaces. It also copies a text box's contents
 * onto the selected user as that user's password.
 */
using System;
using System.ComponentModel;
using System.Text.RegularExpressions;
using System.Windows.Controls;
using System.Windows.Input;
using SolnoVio.Configuration.ViewModels;
using SolnoVio.Configuration.ViewModels.Base;

namespace SolnoVio.Configuration
{
	public partial class UsersAuthorizationPage : ICanRefreshData
	{
		public UsersAuthorizationPage()
		{
			InitializeComponent();

			if (DesignerProperties.GetIsInDesignMode(this))
			{
				return;
			}

			var vm = new UsersAuthorizationViewModel(new UIService(this));

			DataContext = vm;
		}
		
		public void Refresh()
		{
			((UsersAuthorizationViewModel) DataContext).Refresh(false, 0);
		}

		private void NumberValidationTextBox(object sender, TextCompositionEventArgs e)
		{
			// Any non-digit makes the match succeed, and the input is rejected.
			var regex = new Regex("[^0-9]+");

			e.Handled = regex.IsMatch(e.Text);
		}

		private void PreviewKeyDownEmptySpace(object sender, KeyEventArgs e)
		{
			if (e.Key != Key.Space) return;

			e.Handled = true;
		}

		private void TextPassword_PasswordChanged(object sender, TextChangedEventArgs e)
		{
			var vm = (UsersAuthorizationViewModel)DataContext;

			if (vm == null) return;

			var newUser = vm.SelectedUser;

			// A text change with no user selected throws instead of being ignored.
			if (newUser == null) throw new InvalidOperationException("Trying to set password to SelectedUser but it's null. This should never happen!");

			var newPassword = ((TextBox)sender).Text;

			newUser.Password = newPassword;
		}
	}
}
