/*
 * A WPF dialog that collects a user name and a password, with OK driven by a command instead of a
 * click handler. The password is not bound. The command parameter is the PasswordBox control
 * itself, and GetPassword reads from it both when the command checks whether it can run and when
 * it executes. The command can run only when both the name and the password are non-empty.
 * Executing it copies the password into UserPassword and then sets DialogResult to true.
 */
using FenriVia.Configurator.ViewModels.Base;
using System.ComponentModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

namespace FenriVia.Configurator
{
    /// <summary>
    /// Interaction logic for UserCredentialsDialog.xaml
    /// </summary>
    public partial class UserCredentialsDialog : Window, INotifyPropertyChanged
    {
        private string _userName;

        private string _userPassword;

        public UserCredentialsDialog()
        {
            InitializeComponent();

            // OkCommand raises no change notification, so it must be assigned before DataContext
            // or the binding would read it as null.
            OkCommand = new DelegateCommand(OkCommandExecute, OkCommandCanExecute);
            this.DataContext = this;
        }

        public string UserName
        {
            get { return _userName; }
            set { 
                _userName = value;
                OnPropertyChanged("UserName");
            }
        }

        public string UserPassword
        {
            get { return _userPassword; }
            // The setter raises no notification and is used only in OkCommandExecute, just before
            // the dialog closes.
            private set { _userPassword = value; }
        }

        public ICommand OkCommand
        {
            get;
            internal set;
        }

        public void OkCommandExecute(object obj)
        {
            string codiceabilitazione = GetPassword(obj);
            UserPassword = codiceabilitazione;
            this.DialogResult = true;
        }

        private bool OkCommandCanExecute(object obj)
        {
            string codiceabilitazione = GetPassword(obj);

            // Null and empty values both disable the command, so a blank name or password keeps OK
            // unavailable.
            if (string.IsNullOrEmpty(codiceabilitazione) || string.IsNullOrEmpty(UserName)) return false;
            return true;
        }

        private string GetPassword(object obj)
        {
            // A null parameter yields null, which makes OkCommandCanExecute return false.
            if (obj == null) return null;
            // Any parameter that is not a PasswordBox throws InvalidCastException here.
            PasswordBox pb = (PasswordBox)obj;
            return pb.Password;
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
