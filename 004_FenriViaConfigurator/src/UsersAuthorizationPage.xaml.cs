/*
 * Code-behind for the user authorization page. It attaches its view model, refreshes it on
 * request, and blocks non-digit or space input in some fields. It copies a plain TextBox's text
 * into the selected user's password.
 */
using FenriVia.Configurator.ViewModels;
using FenriVia.Configurator.ViewModels.Base;
using System;
using System.Text.RegularExpressions;
using System.Windows.Controls;
using System.Windows.Input;

namespace FenriVia.Configurator
{
    /// <summary>
    /// Interaction logic for UsersAuthorizationPage.xaml
    /// </summary>
    public partial class UsersAuthorizationPage : Page, ICanRefreshData
    {
        public UsersAuthorizationPage()
        {
            InitializeComponent();
            if (System.ComponentModel.DesignerProperties.GetIsInDesignMode(this))
                return;
            IUIService service = new UIService(this);
            var vm = new UsersAuthorizationViewModel(service);
            this.DataContext = vm;
        }

        public void Refresh()
        {
            // Refresh(false) is delegated as is to the view model.
            var vm = (UsersAuthorizationViewModel)this.DataContext;
            vm.Refresh(false);
        }
        private void NumberValidationTextBox(object sender, TextCompositionEventArgs e)
        {
            // Any non-digit character in the typed text marks the input handled, so it is dropped.
            Regex regex = new Regex("[^0-9]+");
            e.Handled = regex.IsMatch(e.Text);
        }

        private void PreviewKeyDownEmptySpace(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space) e.Handled = true;
        }

        private void TextPassword_PasswordChanged(object sender, TextChangedEventArgs e)
        {
            var vm = (UsersAuthorizationViewModel)this.DataContext;
            // Returns while no view model is attached, for example in the designer or before the
            // constructor sets DataContext.
            if (vm == null)
                return;

            // Editing the password without a selected user is an invalid state and throws instead
            // of losing the text.
            var user = vm.SelectedUser
                ?? throw new InvalidOperationException(
                    $"Trying to set password to {nameof(UsersAuthorizationViewModel.SelectedUser)} "
                    + "but it's null. This should never happen!");
            // The password is taken from a TextBox's Text, so it is held and shown as ordinary
            // text.
            user.Password = ((TextBox)sender).Text;
        }
    }
}
