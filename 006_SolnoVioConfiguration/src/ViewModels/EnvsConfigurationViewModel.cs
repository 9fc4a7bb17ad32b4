/*
 * Lets a user view, add, edit, delete and test database environments, loaded from and saved to an
 * environment repository, and exposes them as a bindable collection with a selected item. Refresh
 * rebuilds the collection and sets the selection while the _refreshing flag is on, so the
 * SelectedEnv setter skips its discard prompt during reloads. Outside a refresh, changing the
 * selection asks before losing edits, then removes or reverts the previous item's unsaved work.
 * Saving publishes to the repository first and then upserts the environment's scope into a
 * settings table in that environment's own database. Validation of scope uniqueness is offered
 * back to each AuthEnvModel through ICanValidateModel.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Data;
using System.Data.SqlClient;
using System.Linq;
using System.Windows;
using System.Windows.Input;
using System.Windows.Threading;
using SolnoVio.Configuration.Models;
using SolnoVio.Configuration.Models.Base;
using SolnoVio.Configuration.ViewModels.Base;
using SolraDex.AlyCE.IO.Environments;

namespace SolnoVio.Configuration.ViewModels
{
    public class EnvsConfigurationViewModel : BaseViewModel, ICanValidateModel
    {
        #region Constants

        /// <summary>
        /// Key of the settings row written by TrySaveInFrameworkSettings; its value is the selected
        /// environment's Scope.
        /// </summary>
        private const string EnvironmentSettingCode = "FW_WEBAPI_ENVIRONMENT";
        #endregion

        #region Fields

        private readonly IEnvironmentRepository _repository;

        private readonly IUIService _uiService;
        private readonly ICanUpdatePassword _canUpdatePsw;
        private readonly DelegateCommand _saveCommand;
        private readonly DelegateCommand _addEnvCommand;
        private readonly DelegateCommand _deleteEnvCommand;
        private readonly DelegateCommand _checkDbConnectionCommand;

        /// <summary>
        /// True only while Refresh replaces the collection and selection; the SelectedEnv setter
        /// reads it to suppress the "changes will be lost" question.
        /// </summary>
        private bool _refreshing;
        private ObservableCollection<AuthEnvModel> _environments;
        private AuthEnvModel _selectedEnv;

        #endregion

        #region ctor

        /// <summary>
        /// Both services are required and checked up front; the repository comes from the factory
        /// and a null result aborts construction, so every later method can use _repository without
        /// a null check.
        /// </summary>
        public EnvsConfigurationViewModel(IUIService uiService, ICanUpdatePassword canUpdatePsw)
            : base(uiService)
        {
            if (uiService == null)
                throw new ArgumentNullException("uiService");
            if (canUpdatePsw == null)
                throw new ArgumentNullException("canUpdatePsw");

            _uiService = uiService;
            _canUpdatePsw = canUpdatePsw;

            IEnvironmentFactory factory = new EnvironmentFactory();
            _repository = factory.CreateRepository(null);
            if (_repository == null)
                throw new InvalidOperationException("Expected NOT NULL environment repository");

            _saveCommand = new DelegateCommand(SaveCommandExecute, SaveCommandCanExecute);
            _addEnvCommand = new DelegateCommand(AddEnvCommandExecute, AddEnvCommandCanExecute);
            _deleteEnvCommand = new DelegateCommand(DeleteEnvCommandExecute, DeleteEnvCommandCanExecute);
            _checkDbConnectionCommand = new DelegateCommand(CheckDbConnectionCommandExecute, CheckDbConnectionCanCommandCanExecute);
        }

        #endregion

        #region Methods

        /// <summary>
        /// Without force, a second call is a no-op once Environments exists; save and delete pass
        /// force: true to reload after changing the repository.
        /// </summary>
        public void Refresh(bool force)
        {
            if (Environments != null && !force)
                return;

            _refreshing = true;

            // OfType drops any entries that are not IEnvironmentModel, so only those become
            // AuthEnvModel rows, each given this view model as its validator.
            IList<IEnvironmentModel> dbModels = _repository.ReadAll(force: false)
                .OfType<IEnvironmentModel>()
                .ToList();

            Environments = new ObservableCollection<AuthEnvModel>(
                dbModels.Select(x => new AuthEnvModel(x, this)));

            // When nothing loaded is marked production, a fresh model built with this validator is
            // appended, so the list is not left without that entry.
            if (!Environments.Any(x => x.IsProduction))
            {
                AuthEnvModel env = new AuthEnvModel(this);
                Environments.Add(env);
            }

            // Assigned while _refreshing is still true, so the setter changes selection without
            // prompting the user.
            SelectedEnv = Environments.FirstOrDefault(x => x.IsProduction);

            _refreshing = false;
        }

        #endregion

        #region Commands

        #region SaveCommand

        public ICommand SaveCommand
        {
            get
            {
                return _saveCommand;
            }
        }

        /// <summary>
        /// Publish runs first; the settings write and reload happen only when it succeeds, and a
        /// failed publish leaves the current edits in place for another attempt.
        /// </summary>
        private void SaveCommandExecute(object obj)
        {
            if (!_repository.Publish(SelectedEnv.ToModel(), force: false))
            {
                _uiService.ShowError("Si è verificato un errore nel salvataggio dei dati.");
                return;
            }

            // Errors here are reported inside the method and do not roll back the repository
            // publish that already succeeded.
            TrySaveInFrameworkSettings();

            // The forced reload replaces every model, so the saved item comes back with its
            // Changed and NewItem state read fresh from the repository.
            Refresh(force: true);
        }

        private void TrySaveInFrameworkSettings()
        {
            if (SelectedEnv == null)
                throw new InvalidOperationException("Expected NOT NULL SelectedEnv");

            string scope = SelectedEnv.Scope;
            if (string.IsNullOrEmpty(scope))
                throw new InvalidOperationException("Expected NOT NULL Scope");

            // The connection uses the selected environment's own connection string, so the key is
            // stored in that environment's database rather than a shared one.
            using (SqlConnection cn = new SqlConnection(SelectedEnv.ConnectionString))
            {
                try
                {
                    cn.Open();

                    using (IDbCommand cmd = cn.CreateCommand())
                    {
                        // Upsert in one batch: the description is written only when the row is
                        // inserted, while an existing row gets just its value updated.
                        cmd.CommandText = "IF NOT EXISTS (SELECT * FROM FW95_SETTINGS WHERE FW95_CODICE = @EnvCode)\r\n" +
                                          "    BEGIN\r\n" +
                                          "        INSERT INTO FW95_SETTINGS (FW95_CODICE, FW95_DESCR, FW95_VALORE) VALUES (@EnvCode, @EnvDesc, @EnvValue)\r\n" +
                                          "    END\r\n" +
                                          "ELSE\r\n" +
                                          "    BEGIN\r\n" +
                                          "        UPDATE FW95_SETTINGS SET FW95_VALORE = @EnvValue WHERE FW95_CODICE = @EnvCode\r\n" +
                                          "    END";

                        IDbDataParameter pSettungCode = cmd.CreateParameter();
                        pSettungCode.ParameterName = "EnvCode";
                        pSettungCode.Value = EnvironmentSettingCode;
                        cmd.Parameters.Add(pSettungCode);

                        IDbDataParameter pSettungDesc = cmd.CreateParameter();
                        pSettungDesc.ParameterName = "EnvDesc";
                        pSettungDesc.Value = "Identificativo WebApi dell'ambiente";
                        cmd.Parameters.Add(pSettungDesc);

                        IDbDataParameter pSettungValue = cmd.CreateParameter();
                        pSettungValue.ParameterName = "EnvValue";
                        pSettungValue.Value = scope;
                        cmd.Parameters.Add(pSettungValue);

                        cmd.ExecuteNonQuery();
                    }
                }
                catch (SqlException)
                {
                    string msg = string.Format("Errore di connessione: impossibile salvare la chiave '{0}' nella FW95_SETTINGS", EnvironmentSettingCode);
                    _uiService.ShowError(msg);
                }
                catch (Exception)
                {
                    string msg = string.Format("Errore nell'inserimento della chiave '{0}' nella FW95_SETTINGS", EnvironmentSettingCode);
                    _uiService.ShowError(msg);
                }
            }
        }

        /// <summary>
        /// Save is enabled only for a selected item that is new or changed and has all six fields
        /// filled; for example an edited item with an empty Password keeps the button disabled.
        /// </summary>
        public bool SaveCommandCanExecute(object obj)
        {
            if (SelectedEnv == null)
                return false;

            if (!SelectedEnv.Changed && !SelectedEnv.NewItem)
                return false;

            if (string.IsNullOrEmpty(SelectedEnv.Scope) ||
                string.IsNullOrEmpty(SelectedEnv.Description) ||
                string.IsNullOrEmpty(SelectedEnv.Server) ||
                string.IsNullOrEmpty(SelectedEnv.Database) ||
                string.IsNullOrEmpty(SelectedEnv.Username) ||
                string.IsNullOrEmpty(SelectedEnv.Password))
                return false;

            return true;
        }

        #endregion

        #region CheckDbConnectionCommand

        public ICommand CheckDbConnectionCommand
        {
            get
            {
                return _checkDbConnectionCommand;
            }
        }

        /// <summary>
        /// The wait cursor is cleared in finally so it does not stay on after a failed attempt; a
        /// successful open is only reported and the connection is closed at once.
        /// </summary>
        public void CheckDbConnectionCommandExecute(object obj)
        {
            Mouse.OverrideCursor = Cursors.Wait;
            using (SqlConnection cn = new SqlConnection(SelectedEnv.ConnectionString))
            {
                try
                {
                    cn.Open();
                    _uiService.ShowInfo("Connessione effettuata con successo");
                }
                catch (SqlException)
                {
                    _uiService.ShowError("Errore di connessione. Controllare i parametri immessi.");
                }
                finally
                {
                    cn.Close();
                    Mouse.OverrideCursor = null;
                }
            }
        }

        /// <summary>
        /// Needs only the four fields that make up the connection, so a test can run before Scope
        /// and Description are filled in.
        /// </summary>
        public bool CheckDbConnectionCanCommandCanExecute(object obj)
        {
            return SelectedEnv != null &&
                !string.IsNullOrEmpty(SelectedEnv.Server) &&
                !string.IsNullOrEmpty(SelectedEnv.Database) &&
                !string.IsNullOrEmpty(SelectedEnv.Username) &&
                !string.IsNullOrEmpty(SelectedEnv.Password);
        }
        #endregion

        #region AddEnvCommand

        public ICommand AddEnvCommand
        {
            get
            {
                return _addEnvCommand;
            }
        }

        /// <summary>
        /// The new model is built with this view model as validator and selected right away, which
        /// runs the setter's discard logic for the previously selected item.
        /// </summary>
        public void AddEnvCommandExecute(object obj)
        {
            AuthEnvModel newEnv = new AuthEnvModel(validateModel: this);
            Environments.Add(newEnv);
            SelectedEnv = Environments.Last();
        }

        /// <summary>
        /// Allows at most one unsaved new item at a time and stays disabled until Refresh has
        /// loaded the collection.
        /// </summary>
        public bool AddEnvCommandCanExecute(object obj)
        {
            if (Environments != null)
                return !Environments.Any(x => x.NewItem);

            return false;
        }
        #endregion

        #region DeleteEnvCommand

        public ICommand DeleteEnvCommand
        {
            get
            {
                return _deleteEnvCommand;
            }
        }

        /// <summary>
        /// After the user confirms, an item that was never saved skips the repository call; the
        /// forced Refresh rebuilds the list from the repository, where that item does not exist.
        /// </summary>
        public void DeleteEnvCommandExecute(object obj)
        {
            string msg = string.Format("Confermi l'eliminazione dell'ambiente '{0}'", SelectedEnv.Scope);
            if (!_uiService.ShowQuestion(msg))
                return;

            if (!SelectedEnv.NewItem)
            {
                if (!_repository.Delete(SelectedEnv.ToModel()))
                {
                    _uiService.ShowError("Si è verificato un errore nell'eliminazione dei dati.");
                    return;
                }
            }

            Refresh(force: true);
        }

        public bool DeleteEnvCommandCanExecute(object obj)
        {
            return SelectedEnv != null;
        }

        #endregion

        #endregion

        #region ViewModel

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
                // The previous item's dirty state is captured before the field changes, because
                // SaveCommandCanExecute reads SelectedEnv.
                bool hasChanges = SaveCommandCanExecute(null);
                AuthEnvModel origValue = _selectedEnv;

                if (value == _selectedEnv)
                    return;

                _selectedEnv = value;

                if (!_refreshing)
                {
                    if (hasChanges)
                    {
                        const string msg = "Le modifiche effettuate verranno perse: continuare?";
                        // On refusal the field already holds the new value; the restore is posted
                        // at ContextIdle so it runs after the binding that triggered this set has
                        // finished, and the deferred change notification pushes the old selection
                        // back to the view.
                        if (!_uiService.ShowQuestion(msg))
                        {
                            Application.Current.Dispatcher.BeginInvoke(
                                new Action(() =>
                                {
                                    _selectedEnv = origValue;
                                    OnPropertyChanged("SelectedEnv");
                                })
                                , DispatcherPriority.ContextIdle);
                            return;
                        }
                    }
                }

                // Leaving an item discards its unsaved work: a never-saved item is removed from
                // the list, an edited one is reverted with UndoChanges.
                if (origValue != null)
                {
                    if (origValue.NewItem)
                    {
                        // Rimuove definitivamente un nuovo elemento
                        Environments.Remove(origValue);
                    }
                    else if (origValue.Changed)
                    {
                        // Ripristina i valori iniziali di un elemento modificato
                        origValue.UndoChanges();
                    }
                }

                OnPropertyChanged("SelectedEnv");

                // Keeps _canUpdatePsw in step with the selection, passing null when nothing is
                // selected.
                _canUpdatePsw.SetPassword(_selectedEnv == null ? null : _selectedEnv.Password);
            }
        }

        #endregion

        #region ICanValidateModel

        /// <summary>
        /// Returns true when no other entry uses the same scope ignoring case; entries with the
        /// same Id are skipped so an item does not clash with itself. For example, scope "prod"
        /// with id 5 is rejected when id 3 already has "PROD".
        /// </summary>
        bool ICanValidateModel.IsValidScope(int id, string scope)
        {
            return Environments.Any(x =>
                    string.Equals(x.Scope, scope, StringComparison.InvariantCultureIgnoreCase)
                    &&
                    x.Id != id) == false;
        }

        #endregion
    }
}
