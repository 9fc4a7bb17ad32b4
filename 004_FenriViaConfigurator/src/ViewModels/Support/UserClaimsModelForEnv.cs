/*
 * Keeps an observable list of claim rows that all belong to one environment, and exposes that
 * environment's details along with commands to delete the selected row or every row. The
 * constructor rejects any row whose EnvId differs from the environment's Id. A CollectionChanged
 * handler then raises IsCollectionChanged on each later add, remove, replace or clear.
 */
using FenriVia.Configurator.Models;
using FenriVia.Configurator.ViewModels.Base;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows.Input;

namespace FenriVia.Configurator.ViewModels.Support
{
    public class UserClaimsModelForEnv : System.Collections.ObjectModel.ObservableCollection<AuthClaimsEnvsModel>
    {
        /// <summary>
        /// Id 0 marks the all-environments entry, and UserPermissionsModel requires every
        /// all-environment claim row to carry this Id.
        /// </summary>
        internal static readonly AuthEnvModel AllEnvModel = new AuthEnvModel() { Id = 0, Description = "Tutti gli ambienti" };

        readonly AuthEnvModel _env;

        bool _isCollectionChanged;
        readonly DelegateCommand _deleteRowCommand;
        AuthClaimsEnvsModel _selectedRow;

        readonly DelegateCommand _deleteAllCommand;

        public UserClaimsModelForEnv(AuthEnvModel env, IList<AuthClaimsEnvsModel> coll)
            : base(coll)
        {
            if (env == null) throw new ArgumentNullException("env");
            if (coll == null) throw new ArgumentNullException("coll");
            this._env = env;

            // An empty list passes this check, and one mismatching row is enough to throw.
            var diffId = coll.Any(i => i.EnvId != _env.Id);
            if (diffId)
                throw new ArgumentException(string.Format("Expected all items with EnvId '{0}'", _env.Id), "coll");

            _deleteRowCommand = new DelegateCommand(DeleteRowCommandExecute, DeleteRowCommandCanExecute);
            _deleteAllCommand = new DelegateCommand(DeleteAllCommandExecute, DeleteAllCommandCanExecute);

            // The handler is attached only after the base constructor has loaded the rows, so the
            // flag starts false and tracks only later edits.
            this._isCollectionChanged = false;
            CollectionChanged += UserClaimsModelForEnv_CollectionChanged;
        }


        private void UserClaimsModelForEnv_CollectionChanged(object sender, System.Collections.Specialized.NotifyCollectionChangedEventArgs e)
        {
            this._isCollectionChanged = true;
        }

        public bool IsCollectionChanged
        {
            get { return this._isCollectionChanged; }
            private set { this._isCollectionChanged = value; }
        }

        public int EnvId { get { return _env.Id; } }
        public string EnvDesc { get { return _env.Description; } }
        public bool EnvIsProduction { get { return _env.IsProduction; } }
        public string EnvServerDatabase { get { return _env.ServerDatabase; } }
        public bool IsProduction { get { return _env.IsProduction; } }
        public ICommand DeleteRowCommand
        {
            get { return _deleteRowCommand; }
        }

        /// <summary>
        /// Execute can be invoked without CanExecute being consulted first, so the null guard is
        /// repeated here.
        /// </summary>
        private void DeleteRowCommandExecute(object obj)
        {
            if (this.SelectedRow == null)
                return;

            this.Remove(SelectedRow);
        }

        private bool DeleteRowCommandCanExecute(object obj)
        {
            return SelectedRow != null;
        }


        public AuthClaimsEnvsModel SelectedRow
        {
            get { return this._selectedRow; }
            set
            {
                this._selectedRow = value;
                // The notification goes through the collection's own PropertyChanged, so bindings
                // to SelectedRow update.
                OnPropertyChanged(new PropertyChangedEventArgs("SelectedRow"));
            }
        }

        public ICommand DeleteAllCommand
        {
            get { return _deleteAllCommand; }
        }

        private void DeleteAllCommandExecute(object obj)
        {
            this.Clear();
        }

        private bool DeleteAllCommandCanExecute(object obj)
        {
            // Delete-all is enabled only while at least one row exists.
            return this.Any();
        }
    }
}
