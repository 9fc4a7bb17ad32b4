/*
 * Edits the environments held by an environment repository and lets the user select, add, delete,
 * test and save them one at a time. Refresh reloads the list, wraps each model in an AuthEnvModel
 * that receives this view model as its validator, and selects the production entry. The
 * SelectedEnv setter is the hub: it asks before discarding unsaved edits, removes an unsaved new
 * item or undoes changes on the item being left, and passes the new password to the password
 * updater. Saving publishes through the repository, writes the scope into a settings table of the
 * target database, then reloads everything.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Data;
using System.Data.SqlClient;
using System.Diagnostics;
using System.Linq;
using System.Windows;
using System.Windows.Input;
using System.Windows.Threading;
using FenriVia.Configurator.Models;
using FenriVia.Configurator.Models.Base;
using FenriVia.Configurator.ViewModels.Base;
using SolraDex.AlyCE.IO.Environments;

namespace FenriVia.Configurator.ViewModels
{
    /// <summary>
    /// Also acts as the ICanValidateModel for its own AuthEnvModel items, which receive this
    /// instance when created.
    /// </summary>
    public class EnvsConfigurationViewModel : BaseViewModel, ICanValidateModel
    {
        /// <summary>
        /// Key of the FW95_SETTINGS row written on save; it also appears in both error messages of
        /// TrySaveInFrameworkSettings.
        /// </summary>
        private const string EnvironmentSettingCode = "FW_WEBAPI_ENVIRONMENT";

        private readonly IEnvironmentRepository _repository;
        private readonly IUIService _uiService;
        /// <summary>
        /// Receives the password of the selected environment each time a selection change is
        /// accepted.
        /// </summary>
        private readonly ICanUpdatePassword _canUpdatePsw;
        private readonly DelegateCommand _saveCommand;
        private readonly DelegateCommand _addEnvCommand;
        private readonly DelegateCommand _deleteEnvCommand;
        private readonly DelegateCommand _checkDbConnectionCommand;

        /// <summary>
        /// True only while Refresh rebuilds the list, so the SelectedEnv setter skips the
        /// discard-changes question for selections that Refresh makes itself.
        /// </summary>
        private bool _refreshing;
        private AuthEnvModel _selectedEnv;
        private ObservableCollection<AuthEnvModel> _environments;

        public EnvsConfigurationViewModel(IUIService uiService, ICanUpdatePassword canUpdatePsw)
            : base(uiService)
        {
            if (uiService == null)
                throw new ArgumentNullException("uiService");
            if (canUpdatePsw == null)
                throw new ArgumentNullException("canUpdatePsw");

            this._uiService = uiService;
            this._canUpdatePsw = canUpdatePsw;

            // The repository is created here; a null result stops construction, so other members
            // use _repository without checking it.
            IEnvironmentFactory repoFact = new EnvironmentFactory();
            this._repository = repoFact.CreateRepository(null);
            if (this._repository == null)
                throw new InvalidOperationException("Expected NOT NULL environment repository");

            this._saveCommand = new DelegateCommand(this.SaveCommandExecute, this.SaveCommandCanExecute);
            this._addEnvCommand = new DelegateCommand(this.AddEnvCommandExecute, this.AddEnvCommandCanExecute);
            this._deleteEnvCommand = new DelegateCommand(this.DeleteEnvCommandExecute, this.DeleteEnvCommandCanExecute);
            this._checkDbConnectionCommand = new DelegateCommand(CheckDbConnectionCommandExecute, CheckDbConnectionCanCommandCanExecute);
        }   

        /// <summary>
        /// With force false this does nothing once Environments has been set; save and delete pass
        /// true to rebuild the list after changing the repository.
        /// </summary>
        public void Refresh(bool force)
        {
            if (Environments != null && !force)
                return;

            _refreshing = true;
            // OfType keeps only items that implement IEnvironmentModel; any other returned item is
            // dropped.
            var envFromConfig = _repository.ReadAll(false).OfType<IEnvironmentModel>().ToList();
            Environments = new ObservableCollection<AuthEnvModel>(envFromConfig.Select(x => new AuthEnvModel(x, this)));
            // When no loaded environment is marked as production, a blank entry is appended, so
            // the list always has at least one item after a refresh.
            if (!Environments.Any(x => x.IsProduction))
            {
                Environments.Add(new AuthEnvModel(this));
            }

            // This selection happens while _refreshing is true, so no question is asked;
            // FirstOrDefault gives null when no entry is production, which disables save, test and
            // delete.
            SelectedEnv = Environments.FirstOrDefault(x => x.IsProduction);
            _refreshing = false;
        }

        public ICommand SaveCommand { get { return this._saveCommand; } }

        /// <summary>
        /// Runs only after SaveCommandCanExecute has passed, so SelectedEnv is non-null here. A
        /// failed Publish shows an error and returns before the database write and the reload,
        /// which keeps the user's edits on screen.
        /// </summary>
        private void SaveCommandExecute(object obj)
        {
            var saved = this._repository.Publish(SelectedEnv.ToModel(), false);
            if (!saved)
            {
                this._uiService.ShowError("Si è verificato un errore nel salvataggio dei dati.");
                return;
            }

            // Database errors inside this write are reported by a message box and not rethrown, so
            // the reload on the next line still runs after a failed write.
            TrySaveInFrameworkSettings();
            // Rebuilds the list from the repository and selects the production entry again, with
            // _refreshing set so no prompt appears.
            Refresh(true);
        }

        /// <summary>
        /// Upserts the FW95_SETTINGS row keyed by EnvironmentSettingCode using the selected
        /// environment's own connection string; the description is written only when the row is
        /// inserted, while an update changes only the value.
        /// </summary>
        private void TrySaveInFrameworkSettings()
        {
            if (SelectedEnv == null)
                throw new InvalidOperationException("Expected NOT NULL SelectedEnv");

            var envValue = SelectedEnv.Scope;
            if (string.IsNullOrEmpty(envValue))
                throw new InvalidOperationException("Expected NOT NULL Scope");

            // The using block disposes the connection even when one of the catch blocks below
            // handles an exception.
            using (var conn = new SqlConnection(SelectedEnv.ConnectionString))
            {
                try
                {
                    conn.Open();
                    using (var cmd = conn.CreateCommand())
                    {
                        cmd.CommandText = 
@"IF NOT EXISTS (SELECT * FROM FW95_SETTINGS WHERE FW95_CODICE = @EnvCode)
    BEGIN
        INSERT INTO FW95_SETTINGS (FW95_CODICE, FW95_DESCR, FW95_VALORE) VALUES (@EnvCode, @EnvDesc, @EnvValue)
    END
ELSE
    BEGIN
        UPDATE FW95_SETTINGS SET FW95_VALORE = @EnvValue WHERE FW95_CODICE = @EnvCode
    END";

                        // Imposta il parametro CODICE
                        var paramCode = cmd.CreateParameter();
                        paramCode.ParameterName = "EnvCode";
                        paramCode.Value = EnvironmentSettingCode;
                        cmd.Parameters.Add(paramCode);

                        // Imposta il parametro DESCR
                        var paramDesc = cmd.CreateParameter();
                        paramDesc.ParameterName = "EnvDesc";
                        paramDesc.Value = "Identificativo WebApi dell'ambiente";
                        cmd.Parameters.Add(paramDesc);

                        // Imposta il parametro VALORE
                        var paramValue = cmd.CreateParameter();
                        paramValue.ParameterName = "EnvValue";
                        paramValue.Value = envValue;
                        cmd.Parameters.Add(paramValue);

                        cmd.ExecuteNonQuery();
                    }
                }
                catch (SqlException)
                {
                    var msg = string.Format("Errore di connessione: impossibile salvare la chiave '{0}' nella FW95_SETTINGS", EnvironmentSettingCode);
                    this._uiService.ShowError(msg);
                }
                catch (Exception)
                {
                    var msg = string.Format("Errore nell'inserimento della chiave '{0}' nella FW95_SETTINGS", EnvironmentSettingCode);
                    this._uiService.ShowError(msg);
                }                
            }
        }

        /// <summary>
        /// Enabled only when an environment is selected, is new or changed, and all six fields are
        /// non-empty. The SelectedEnv setter also calls this to find out whether complete, unsaved
        /// edits exist.
        /// </summary>
        public bool SaveCommandCanExecute(object obj)
        {
            if (SelectedEnv == null) return false;
            if (!SelectedEnv.Changed && !SelectedEnv.NewItem) return false;
            if (string.IsNullOrEmpty(SelectedEnv.Scope)
                || string.IsNullOrEmpty(SelectedEnv.Description)
                || string.IsNullOrEmpty(SelectedEnv.Server)
                || string.IsNullOrEmpty(SelectedEnv.Database)
                || string.IsNullOrEmpty(SelectedEnv.Username)
                || string.IsNullOrEmpty(SelectedEnv.Password)) return false;
            return true;
        }

        public ICommand CheckDbConnectionCommand { get { return this._checkDbConnectionCommand; } }

        /// <summary>
        /// The test runs synchronously on the calling thread with the wait cursor shown, and the
        /// result is reported in an info or error box.
        /// </summary>
        public void CheckDbConnectionCommandExecute(object obj)
        {
            System.Windows.Input.Mouse.OverrideCursor = Cursors.Wait;
            bool result = SelectedEnv.ToModel().CheckConnection();
            if (result) this._uiService.ShowInfo("Connessione effettuata con successo");
            else _uiService.ShowError("Errore di connessione. Controllare i parametri immessi.");
            System.Windows.Input.Mouse.OverrideCursor = null;
        }

        /// <summary>
        /// Needs only the four connection fields, while save also needs the scope and the
        /// description.
        /// </summary>
        public bool CheckDbConnectionCanCommandCanExecute(object obj)
        {
            if (this.SelectedEnv == null) return false;
            if (string.IsNullOrEmpty(this.SelectedEnv.Server)
                || string.IsNullOrEmpty(this.SelectedEnv.Database)
                || string.IsNullOrEmpty(this.SelectedEnv.Username)
                || string.IsNullOrEmpty(this.SelectedEnv.Password)) return false;
            return true;
        }

        public ICommand AddEnvCommand { get { return this._addEnvCommand; } }

        /// <summary>
        /// The new item is selected through the setter, so pending edits trigger the question; if
        /// the user keeps them, the selection returns to the previous item and the new entry stays
        /// in the list.
        /// </summary>
        public void AddEnvCommandExecute(object obj)
        {
            var einput = new AuthEnvModel(this);
            Environments.Add(einput);
            SelectedEnv = Environments.Last();
        }

        /// <summary>
        /// Allows only one unsaved new item at a time, and stays disabled until the first Refresh
        /// has filled Environments.
        /// </summary>
        public bool AddEnvCommandCanExecute(object obj)
        {
            if (Environments == null) return false;
            if (Environments.Any(x => x.NewItem)) return false;
            return true;
        }

        public ICommand DeleteEnvCommand { get { return this._deleteEnvCommand; } }

        /// <summary>
        /// An item that was never saved is not sent to the repository; the following Refresh(true)
        /// drops it because the list is rebuilt from the repository. For a saved item, a failed
        /// Delete shows an error and leaves the list as it is.
        /// </summary>
        public void DeleteEnvCommandExecute(object obj)
        {
            var msg = string.Format("Confermi l'eliminazione dell'ambiente '{0}'", SelectedEnv.Scope);
            var confirmed = this._uiService.ShowQuestion(msg);
            if (!confirmed) return;

            if (!SelectedEnv.NewItem)
            {
                var deleted = this._repository.Delete(SelectedEnv.ToModel());
                if (!deleted)
                {
                    this._uiService.ShowError("Si è verificato un errore nell'eliminazione dei dati.");
                    return;
                }
            }

            Refresh(true);
        }

        public bool DeleteEnvCommandCanExecute(object obj)
        {
            return this.SelectedEnv != null;
        }

        public ObservableCollection<AuthEnvModel> Environments
        {
            get
            {
                return _environments;
            }

            set
            {
                _environments = value;
                OnPropertyChanged("Environments");
            }
        }

        public AuthEnvModel SelectedEnv
        {
            get
            {
                return _selectedEnv;
            }

            set
            {
                // Evaluated before the field changes, because SaveCommandCanExecute reads
                // SelectedEnv: true here means the outgoing item has complete, unsaved edits.
                var enabledSaveCommand = SaveCommandCanExecute(null);
                var origValue = this._selectedEnv;
                // Reference comparison: selecting the same item again causes no prompt and no
                // notification.
                if (value == _selectedEnv)
                    return; //nothing to do
                // The field is set before the question, so the new item is already current while
                // the question is shown.
                this._selectedEnv = value;

                // la modifica non proviene dal refresh e ci sono dati in modifica
                if (!_refreshing && enabledSaveCommand
                    && !_uiService.ShowQuestion("Le modifiche effettuate verranno perse: continuare?"))
                {
                    // riportiamo lo stato a quello iniziale.
                    Debug.WriteLine("Selection Cancelled.");
                    // The old value is restored through a dispatcher call queued at ContextIdle
                    // instead of directly. The revert and its PropertyChanged then run after the
                    // binding update that caused the change has finished.
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        Debug.WriteLine("Dispatcher BeginInvoke Setting SelectedEnv.");
                        _selectedEnv = origValue;
                        OnPropertyChanged("SelectedEnv");
                    }), DispatcherPriority.ContextIdle);
                }
                else
                {
                    // Cleans up the item being left: an unsaved new one is removed from
                    // Environments, and a changed saved one is rolled back. This also runs during
                    // Refresh, when origValue belongs to the list being replaced.
                    if (origValue != null)
                    {
                        if (origValue.NewItem)
                            this.Environments.Remove(origValue);
                        else if (origValue.Changed)
                            origValue.UndoChanges();
                    }

                    OnPropertyChanged("SelectedEnv");
                    // Passes null to the password updater when the selection is cleared.
                    _canUpdatePsw.SetPassword(_selectedEnv == null ? null : _selectedEnv.Password);
                }
            }
        }

        /// <summary>
        /// A scope is valid when no entry with a different Id has the same scope, ignoring case.
        /// For example, "Prod" conflicts with "PROD" on another Id but not with its own entry.
        /// Environments must already be loaded, because Any on a null source throws.
        /// </summary>
        bool ICanValidateModel.IsValidScope(int id, string scope)
        {
            return !Environments.Any(x => string.Equals(x.Scope, scope, StringComparison.InvariantCultureIgnoreCase) && x.Id != id);
        }
    }
}
