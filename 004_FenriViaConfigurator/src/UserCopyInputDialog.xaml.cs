/*
 * A WPF dialog that collects a user name and a password through bound properties on the window
 * itself. The OK handler accepts the input only when both values are non-empty. Otherwise it shows
 * an error message box and leaves the dialog open so the fields can be corrected. On success it
 * sets DialogResult to true, which closes the modal window, and both values can then be read from
 * the properties.
 */
using FenriVia.Configurator.Models;
using System.ComponentModel;
using System.Windows;
using System.Windows.Controls;

namespace FenriVia.Configurator
{
    /// <summary>
    /// Interaction logic for UserCopyInputDialog.xaml
    /// </summary>
    public partial class UserCopyInputDialog : Window, INotifyPropertyChanged
    {
        private string _userName;

        private string _userPassword;

        public UserCopyInputDialog()
        {
            InitializeComponent();
            this.DataContext = this;
        }

        public string UserName
        {
            get { return _userName; }
            set
            {
                _userName = value;
                OnPropertyChanged("UserName");
            }
        }

        public string UserPassword
        {
            get { return _userPassword; }
            set
            {
                _userPassword = value;
                OnPropertyChanged("UserPassword");
            }
        }

        private void btnDialogOk_Click(object sender, RoutedEventArgs e)
        {
            // Only null and "" are rejected, so whitespace such as " " passes the check.
            if (string.IsNullOrEmpty(UserName) || string.IsNullOrEmpty(UserPassword))
            {
                MessageBox.Show("Completare correttamente i campi", "Errore", MessageBoxButton.OK, MessageBoxImage.Error);
                return;
            }
            // This is reached only when both fields passed the check above.
            this.DialogResult = true;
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


    }
}
