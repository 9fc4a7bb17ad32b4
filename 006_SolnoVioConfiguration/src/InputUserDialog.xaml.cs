/*
 * Dialog for picking one user from a supplied collection. The constructor rejects null, binds the
 * window to itself and preselects the first entry. The OK button sets DialogResult to true, and
 * once the content is rendered, focus moves to the cbUsers control.
 */
using SolnoVio.Configuration.Models;
using System;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Controls;

namespace SolnoVio.Configuration
{
    public partial class InputUserDialog : Window, INotifyPropertyChanged
    {
        private ObservableCollection<AuthUserModel> _usersCopyData;
        private AuthUserModel _selectedCopyUser;

        public InputUserDialog(ObservableCollection<AuthUserModel> usersCopyData)
        {
            if (usersCopyData == null)
            {
                throw new ArgumentNullException("usersCopyData");
            }
            // The field is set before InitializeComponent, so it already holds the collection when
            // the XAML is loaded.
            this._usersCopyData = usersCopyData;
            InitializeComponent();
            this.DataContext = this;
            // FirstOrDefault returns null for an empty collection, which leaves nothing selected.
            // This line runs after DataContext is set, so its change notification reaches any
            // bindings.
            SelectedCopyUser = usersCopyData.FirstOrDefault();
        }

        public ObservableCollection<AuthUserModel> UsersCopyData
        {
            get => this._usersCopyData;
            set
            {
                this._usersCopyData = value;
                OnPropertyChanged();
            }
        }

        public AuthUserModel SelectedCopyUser
        {
            get => this._selectedCopyUser;
            set
            {
                this._selectedCopyUser = value;
                OnPropertyChanged();
            }
        }

        public event PropertyChangedEventHandler PropertyChanged;

        protected virtual void OnPropertyChanged([CallerMemberName] string propertyName = null)
        {
            PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(propertyName));
        }

        /// <summary>
        /// In WPF, assigning DialogResult closes a window opened with ShowDialog and makes that
        /// call return true.
        /// </summary>
        private void btnDialogOk_Click(object sender, RoutedEventArgs e)
        {
            this.DialogResult = true;
        }

        private void Window_ContentRendered(object sender, EventArgs e)
        {
            // This runs on ContentRendered rather than in the constructor, so the control is on
            // screen and can take focus.
            cbUsers.Focus();
        }
    }
}
