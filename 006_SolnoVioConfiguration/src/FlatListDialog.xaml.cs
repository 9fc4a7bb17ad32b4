/*
 * Window that shows one user's label next to a list of claim/environment items. The constructor
 * rejects null arguments, formats the label, and makes the window its own DataContext so XAML
 * bindings can read Username and ItemsData. Later setter calls raise PropertyChanged so bound
 * controls refresh.
 */
using SolnoVio.Configuration.Models;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Controls;

namespace SolnoVio.Configuration
{
    public partial class FlatListDialog : Window, INotifyPropertyChanged
    {
        private string _username;
        private IList<AuthClaimsEnvsModel> _itemsData;

        public FlatListDialog(AuthUserModel user, IList<AuthClaimsEnvsModel> itemsData)
        {
            if (user == null)
            {
                throw new ArgumentNullException("user");
            }
            if (itemsData == null)
            {
                throw new ArgumentNullException("itemsData");
            }
            InitializeComponent();
            // Id and Name are joined with " - ", so Id 7 and Name "admin" give "7 - admin". The
            // fields are written directly here, so no PropertyChanged event is raised.
            this._username = $"{user.Id} - {user.Name}";
            this._itemsData = itemsData;
            this.DataContext = this;
        }

        public string Username
        {
            get => this._username;
            set
            {
                this._username = value;
                OnPropertyChanged();
            }
        }

        public IList<AuthClaimsEnvsModel> ItemsData
        {
            get => this._itemsData;
            set
            {
                this._itemsData = value;
                OnPropertyChanged();
            }
        }

        public event PropertyChangedEventHandler PropertyChanged;

        /// <summary>
        /// CallerMemberName fills in the name of the calling setter, for example "ItemsData".
        /// </summary>
        protected virtual void OnPropertyChanged([CallerMemberName] string propertyName = null)
        {
            PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(propertyName));
        }
    }
}
