/*
 * A WPF dialog that lets the user choose one entry from a collection of users, with the window
 * serving as its own binding source. The constructor rejects a null collection, keeps the caller's
 * instance rather than a copy, and preselects its first entry. The OK button sets DialogResult,
 * and SelectedCopyUser holds the choice at that point. Once the content has rendered, keyboard
 * focus moves to the combo box.
 */
using FenriVia.Configurator.Models;
using System;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Linq;
using System.Windows;

namespace FenriVia.Configurator
{
    /// <summary>
    /// Interaction logic for InputUserDialog.xaml
    /// </summary>
    public partial class InputUserDialog : Window, INotifyPropertyChanged
    {
        private ObservableCollection<AuthUserModel> _usersCopyData;

        private AuthUserModel _selectedCopyUser;

        public InputUserDialog(ObservableCollection<AuthUserModel> usersCopyData)
        {
            if (usersCopyData == null) throw new ArgumentNullException("usersCopyData");

            _usersCopyData = usersCopyData;

            InitializeComponent();
            this.DataContext = this;

            // This goes through the property after DataContext is set, so the notification reaches
            // the combo box. For an empty collection FirstOrDefault yields null and nothing is
            // selected.
            SelectedCopyUser = _usersCopyData.FirstOrDefault();
        }

        public ObservableCollection<AuthUserModel> UsersCopyData
        {
            get { return _usersCopyData; }
            set 
            {
                _usersCopyData = value;
                OnPropertyChanged("UsersCopyData");
            }
        }

        public AuthUserModel SelectedCopyUser
        {
            get { return _selectedCopyUser; }
            set 
            {
                _selectedCopyUser = value;
                OnPropertyChanged("SelectedCopyUser");
            }
        }

        #region Implement INotifyPropertyChanged

        public event PropertyChangedEventHandler PropertyChanged;

        protected virtual void OnPropertyChanged(
            [System.Runtime.CompilerServices.CallerMemberName] string propertyName = null)
        {
            PropertyChangedEventHandler h = PropertyChanged;
            if (h != null)
                h(this, new PropertyChangedEventArgs(propertyName));
        }

        #endregion

        private void btnDialogOk_Click(object sender, RoutedEventArgs e)
        {
            // Setting DialogResult closes a window shown with ShowDialog and makes that call
            // return true. No selection check is made, so SelectedCopyUser can still be null here.
            this.DialogResult = true;
        }

        private void Window_ContentRendered(object sender, EventArgs e)
        {
            // ContentRendered fires after the window first draws, when the combo box exists on
            // screen and can take keyboard focus.
            cbUsers.Focus();
        }


    }
}
