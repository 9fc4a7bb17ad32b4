/*
 * A WPF window lets the user pick one user from a list fetched through the users repository, and
 * closes with a positive result once a choice is confirmed. When the window loads, Window_Loaded
 * calls InitData, which fetches the list through the UI service's Async helper, maps each DTO to
 * an AuthUserModel and replaces ItemsData. The window is its own DataContext and raises
 * PropertyChanged so its bindings refresh. Confirmation, through ExportCommand or a double-click
 * on the list, is allowed only while SelectedItem is set.
 */
using FenriVia.Configurator.Models;
using FenriVia.Configurator.Repositories;
using FenriVia.Configurator.Repositories.DTOs;
using FenriVia.Configurator.ViewModels;
using FenriVia.Configurator.ViewModels.Base;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Linq;
using System.Net;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Input;

namespace FenriVia.Configurator.Dialogs
{
    /// <summary>
    /// Logica di interazione per UsersListDialog.xaml
    /// </summary>
    public partial class UsersListDialog : Window, INotifyPropertyChanged
    {
        #region Private or internal info
        private readonly IUsersRepository _repository;
        private readonly IUIService _uiService;
        #endregion

        #region Constructor
        /// <summary>
        /// Inizializzazione della dialog per la selezione di un utente
        /// </summary>
        public UsersListDialog()
        {
            InitializeComponent();
            _repository = new UsersRepository();
            // The can-execute check reads SelectedItem, so the command is enabled only while a
            // user is selected.
            ExportCommand = new DelegateCommand(ExportCommandExecute, ExportCommandCanExecute);
            _uiService = new UIService(this);
            // XAML bindings resolve against this window's own properties, such as ItemsData and
            // SelectedItem.
            DataContext = this;
        }

        public ICommand ExportCommand { get; internal set; }

        public void ExportCommandExecute(object obj)
        {
            // Setting DialogResult on a window opened with ShowDialog closes it and hands true
            // back to the caller.
            DialogResult = true; // <--- si commit
        }

        private bool ExportCommandCanExecute(object obj) => SelectedItem != null;
        #endregion

        #region Data Properties
        private ObservableCollection<AuthUserModel> _itemsData;
        public ObservableCollection<AuthUserModel> ItemsData
        {
            get
            {
                return _itemsData;
            }
            set
            {
                // A whole new collection is assigned rather than filled in place, so the change
                // notification makes bindings pick up the full list.
                _itemsData = value;
                OnPropertyChanged(nameof(ItemsData));
            }
        }

        private AuthUserModel _selectedItem;

        public AuthUserModel SelectedItem
        {
            get { return _selectedItem; }
            set
            {
                _selectedItem = value;
                OnPropertyChanged(nameof(SelectedItem));
            }
        }
        #endregion

        #region Init data from configurator
        private void InitData()
        {
            _uiService.Async(() =>
            {
                IList<IAuthUserDTO> result = _repository.List();
                return result;
            }, (result) =>
            {
                // The success callback receives the first delegate's return value as an object, so
                // it is cast back to the DTO list.
                IList<IAuthUserDTO> items = (IList<IAuthUserDTO>)result;
                IEnumerable<AuthUserModel> mapped = items.Select((dto) => new AuthUserModel(dto));
                ObservableCollection<AuthUserModel> converted = new ObservableCollection<AuthUserModel>(mapped);
                ItemsData = converted;
            }, (err) =>
            {
                // Only a ResponseException carrying 401 Unauthorized is handled, by asking for
                // credentials; any other error leaves ItemsData as it was.
                var response = err as ResponseException;
                if (response != null && response.StatusCode == HttpStatusCode.Unauthorized)
                {
                    _uiService.ShowAuthCredentials();
                    return;
                }
            });
        }
        #endregion

        #region Event interaction
        /// <summary>
        /// On load...
        /// </summary>
        private void Window_Loaded(object sender, RoutedEventArgs e)
        {
            InitData();
        }

        public event PropertyChangedEventHandler PropertyChanged;

        protected virtual void OnPropertyChanged([CallerMemberName] string propertyName = null)
        {
            // With no handlers attached there is nothing to notify.
            if (PropertyChanged == null)
                return;

            PropertyChangedEventArgs args = new PropertyChangedEventArgs(propertyName);
            PropertyChanged(this, args);
        }

        private void ListBox_MouseDoubleClick(object sender, MouseButtonEventArgs e)
        {
            // Double-click follows the same rule as the command: with nothing selected it does
            // nothing.
            if (ExportCommandCanExecute(null))
                ExportCommandExecute(null);
        }
        #endregion
    }
}
