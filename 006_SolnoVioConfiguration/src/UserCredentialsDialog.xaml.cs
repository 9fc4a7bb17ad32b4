/*
 * Credentials dialog whose OK action is an ICommand. OkCommandCanExecute and OkCommandExecute both
 * receive the command parameter and read its password through GetPassword. The execute path stores
 * that password in UserPassword and sets DialogResult to true. UserName is bound with change
 * notification, while UserPassword has a private setter and raises no event.
 */
using SolnoVio.Configuration.ViewModels.Base;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

namespace SolnoVio.Configuration
{
    public partial class UserCredentialsDialog : Window, INotifyPropertyChanged
    {
        private string _userName;
        private string _userPassword;

        public UserCredentialsDialog()
        {
            InitializeComponent();
            OkCommand = new DelegateCommand(OkCommandExecute, OkCommandCanExecute);
            this.DataContext = this;
        }

        public string UserName
        {
            get => this._userName;
            set
            {
                this._userName = value;
                OnPropertyChanged();
            }
        }
        public string UserPassword
        {
            get => this._userPassword;
            private set
            {
                this._userPassword = value;
            }
        }

        public ICommand OkCommand { get; internal set; }

        public void OkCommandExecute(object obj)
        {
            var pwd = GetPassword(obj);
            this.UserPassword = pwd;
            this.DialogResult = true;
        }

        private bool OkCommandCanExecute(object obj)
        {
            var pwd = GetPassword(obj);
            // The command is enabled only when both the parameter's password and UserName are
            // non-empty. A null parameter yields a null password, so the result is false.
            if (string.IsNullOrEmpty(pwd) || string.IsNullOrEmpty(UserName))
            {
                return false;
            }
            return true;
        }

        private string GetPassword(object obj)
        {
            // A null parameter gives null. Any other value is cast to PasswordBox, so a parameter
            // of another type throws InvalidCastException.
            var data = (obj == null) ? null : ((PasswordBox)obj).Password;
            return data;
        }

        public event PropertyChangedEventHandler PropertyChanged;

        protected virtual void OnPropertyChanged([CallerMemberName] string propertyName = null)
        {
            PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(propertyName));
        }
    }
}
