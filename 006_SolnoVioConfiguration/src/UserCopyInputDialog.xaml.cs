/*
 * Dialog that collects a user name and password through notifying properties bound to the window
 * itself. OK succeeds only when both values are non-empty.
 */
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Windows;

namespace SolnoVio.Configuration
{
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
            set
            {
                this._userPassword = value;
                OnPropertyChanged();
            }
        }

        private void btnDialogOk_Click(object sender, RoutedEventArgs e)
        {
            // A null or empty value in either field shows an error box and returns early.
            // DialogResult stays unset, so the window stays open.
            if (string.IsNullOrEmpty(UserName) || string.IsNullOrEmpty(UserPassword))
            {
                MessageBox.Show("Completare correttamente i campi", "Errore", MessageBoxButton.OK, MessageBoxImage.Hand);
                return;
            }
            // Setting DialogResult closes a window opened with ShowDialog and makes that call
            // return true.
            this.DialogResult = true;
        }

        public event PropertyChangedEventHandler PropertyChanged;

        /// <summary>
        /// With no subscribers, PropertyChanged is null and the ?. call does nothing.
        /// </summary>
        protected virtual void OnPropertyChanged([CallerMemberName] string propertyName = null)
        {
            PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(propertyName));
        }
    }
}
