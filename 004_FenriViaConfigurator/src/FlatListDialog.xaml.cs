/*
 * A WPF window that displays a list of claim and environment items for one user, with the window
 * serving as its own binding source. The constructor rejects null arguments, builds a display
 * label from the user's Id and Name, stores the list reference as given, and only then sets
 * DataContext. The XAML binds to Username and ItemsData, and because their setters raise
 * PropertyChanged, assigning either one after construction refreshes the view.
 */
using FenriVia.Configurator.Models;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows;
using System.Windows.Controls;

namespace FenriVia.Configurator
{
    /// <summary>
    /// Interaction logic for FlatListDialog.xaml
    /// </summary>
    public partial class FlatListDialog : Window, INotifyPropertyChanged
    {
        private string _username;

        private IList<AuthClaimsEnvsModel> _itemsData;

        public FlatListDialog(AuthUserModel user, IList<AuthClaimsEnvsModel> itemsData)
        {
            if (user == null) throw new ArgumentNullException("user");
            if (itemsData == null) throw new ArgumentNullException("itemsData");

            InitializeComponent();

            // The label joins Id and Name with " - ", so Id 7 and Name "Rossi" give "7 - Rossi".
            _username = string.Format("{0} - {1}", user.Id, user.Name);
            _itemsData = itemsData;
            // DataContext is assigned after both fields are filled, so the first binding pass
            // already reads the final values without needing change notifications.
            this.DataContext = this;
        }


        public string Username
        {
            get { return _username; }
            set
            {
                _username = value;
                OnPropertyChanged("Username");
            }
        }

        public IList<AuthClaimsEnvsModel> ItemsData
        {
            get { return _itemsData; }
            set
            {
                _itemsData = value;
                OnPropertyChanged("ItemsData");
            }
        }

        #region Implement INotifyPropertyChanged

        public event PropertyChangedEventHandler PropertyChanged;

        protected virtual void OnPropertyChanged(
            [System.Runtime.CompilerServices.CallerMemberName] string propertyName = null)
        {
            // Copying the handler to a local first means a subscriber that detaches between the
            // null check and the call cannot cause a NullReferenceException.
            PropertyChangedEventHandler h = PropertyChanged;
            if (h != null)
                h(this, new PropertyChangedEventArgs(propertyName));
        }

        #endregion
    }
}
