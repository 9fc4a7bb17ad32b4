/*
 * Loads users, environments, claims and per-user claims in the background, and turns them into
 * models for editing one user's authorizations per environment. Refresh fills Users and picks a
 * selection. The SelectedUser setter then asks about unsaved edits and rebuilds the
 * per-environment permission models through SetUserPermission. It also listens to the selected
 * user so that changes to the application user or infrastructure role reach the claim models. The
 * commands add, remove, copy and save users and then call Refresh again to reselect a user by id.
 * _performing lets code replace the selection without the unsaved-changes question.
 */
using FenriVia.Configurator.Models;
using FenriVia.Configurator.Repositories;
using FenriVia.Configurator.Repositories.DTOs;
using FenriVia.Configurator.Utilities;
using FenriVia.Configurator.ViewModels.Base;
using FenriVia.Configurator.ViewModels.Support;
using FenriVia.Configurator.Views.Authorizations;
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Diagnostics;
using System.Linq;
using System.Windows;
using System.Windows.Input;
using System.Windows.Threading;

namespace FenriVia.Configurator.ViewModels
{
    public class UsersAuthorizationViewModel : BaseViewModel
    {
        private readonly IUsersRepository _userRepository;
        private readonly IEnvsRepository _envRepository;
        private readonly IClaimsRepository _claimRepository;
        private readonly IUserClaimsRepository _userClaimRepository;

        /// <summary>
        /// Lookup lists loaded by Refresh; SetUserPermission reads them to build one permission
        /// model per environment, and the claim list supplies default values when comparing claims.
        /// </summary>
        private IList<AuthEnvModel> _environments;
        private IList<AuthClaimModel> _claims;
        /// <summary>
        /// Claim data per user model instance, filled by Refresh. AddItemCommandExecute adds new
        /// users here with a null value, which SetUserPermission treats as having no claims.
        /// </summary>
        private IDictionary<AuthUserModel, IAuthUserClaimsEnvsDTO> _claimsForUsers;
        /// <summary>
        /// True while code replaces the selection itself; the SelectedUser setter then skips the
        /// unsaved-changes question.
        /// </summary>
        private bool _performing;

        #region privates

        private ObservableCollection<AuthUserModel> _users;
        private ObservableCollection<UserPermissionsModel> _selectedUserPermissions;
        private UserPermissionsModel _selectedUserPermission;
        /// <summary>
        /// Timestamp of the selected user's claims as loaded, sent back with the claims on save.
        /// </summary>
        private DateTime _timeStamp;
        private AuthUserModel _selectedUser;
        /// <summary>
        /// All-environment claims (env_id 0) of the selected user. The same collection instance is
        /// handed to every UserPermissionsModel of that user, so changes made by
        /// OnSelectedUserPropertyChanged are seen by all of them.
        /// </summary>
        private ObservableCollection<AuthClaimsEnvsModel> AllEnvClaims;

        #endregion privates

        #region Commands

        private readonly DelegateCommand _addItemCommand;
        private readonly DelegateCommand _removeItemCommand;
        private readonly DelegateCommand _copyItemCommand;
        private readonly DelegateCommand _saveItemCommand;
        private readonly DelegateCommand _refreshAllItemsCommand;

        #endregion Commands

        public UsersAuthorizationViewModel(IUIService uiService)
            : base(uiService)
        {
            _userRepository = new UsersRepository();
            _envRepository = new EnvsRepository();
            _claimRepository = new ClaimsRepository();
            _userClaimRepository = new UserClaimsRepository();

            _addItemCommand = new DelegateCommand(AddItemCommandExecute, AddItemCommandCanExecute);
            _removeItemCommand = new DelegateCommand(RemoveItemCommandExecute, RemoveItemCommandCanExecute);
            _copyItemCommand = new DelegateCommand(CopyItemCommandExecute, CopyItemCommandCanExecute);
            _saveItemCommand = new DelegateCommand(SaveItemCommandExecute, SaveItemCommandCanExecute);
            // Created without a CanExecute delegate.
            _refreshAllItemsCommand = new DelegateCommand(RefreshAllItemsCommandExecute);
            _claimsForUsers = new Dictionary<AuthUserModel, IAuthUserClaimsEnvsDTO>();
        }

        /// <summary>
        /// Refresh the Models
        /// </summary>
        /// <param name="force">If True the SelectedUser is set to the lower user value in Users collection, </param>
        public void Refresh(bool force, int userId = 0)
        {
            // Without force, data loads only while Users is still null; later calls return at
            // once.
            if (Users != null && !force) return;
            UIService.Async(() =>
            {
                // Users come sorted by name, and the claims of each user are fetched by a separate
                // call, so N users cost N extra repository calls.
                var dtoUsers = _userRepository.List().OrderBy(u => u.name).ToList();
                var environments = _envRepository.List(false);
                var claims = _claimRepository.List();
                IDictionary<int, IAuthUserClaimsEnvsDTO> userClaimsList = new Dictionary<int, IAuthUserClaimsEnvsDTO>();
                if (dtoUsers != null)
                {
                    foreach (var u in dtoUsers)
                    {
                        var userClaim = _userClaimRepository.Get(u.id);
                        userClaimsList.Add(u.id, userClaim);
                    }
                }
                // The order of this array is the contract with the result delegate below: index 0
                // users, 1 environments, 2 claims, 3 per-user claims keyed by user id.
                return new object[] { dtoUsers, environments, claims, userClaimsList };
            }, result =>
            {
                // Held for the whole rebuild so that setting SelectedUser below does not ask about
                // unsaved edits; the finally block clears it even when an exception escapes.
                _performing = true;
                try
                {
                    var array = (object[])result;
                    var dtoUsers = (IList<IAuthUserDTO>)array[0];
                    var environments = (IList<IAuthEnvDTO>)array[1];
                    var claims = (IList<IAuthClaimDTO>)array[2];
                    var userClaimsDictionary = (IDictionary<int, IAuthUserClaimsEnvsDTO>) array[3];

                    // Missing lists become empty lists, so later lookups never meet null.
                    _environments = environments != null ? environments.Select(dto => new AuthEnvModel(dto)).ToList() : new List<AuthEnvModel>();
                    _claims = claims != null ? claims.Select(dto => new AuthClaimModel(dto)).ToList() : new List<AuthClaimModel>();

                    // A lazy sequence, enumerated once by the ObservableCollection constructor, so
                    // the instances used as dictionary keys below are the same ones placed in
                    // Users.
                    var models = dtoUsers == null ? new List<AuthUserModel>() : dtoUsers.Select(dto => new AuthUserModel(dto));
                    var userModels = new ObservableCollection<AuthUserModel>(models);
                    _claimsForUsers.Clear();
                    foreach (var userModel in userModels)
                    {
                        _claimsForUsers.Add(userModel, userClaimsDictionary[userModel.Id]);

                        if (!userClaimsDictionary.ContainsKey(userModel.Id)) throw new InvalidOperationException("Key UserId not found in the dictionary. Should never happen!");
                        var userClaimsDto = userClaimsDictionary[userModel.Id];

                        // A user with no claim data or an empty claim list keeps the model's own
                        // application user and infrastructure role.
                        if (userClaimsDto == null) continue;
                        var toAddApplicationUserForAllEnvs = userClaimsDto.claims;
                        if (toAddApplicationUserForAllEnvs == null || !toAddApplicationUserForAllEnvs.Any()) continue;
                        userModel.SetApplicationUserForAllEnvs(toAddApplicationUserForAllEnvs, claims);
                        userModel.SetInfrastructureRole(toAddApplicationUserForAllEnvs, claims, environments);
                    }
                    // _claimsForUsers is complete before the selection is set, because the setter
                    // calls SetUserPermission, which looks the user up there.
                    Users = userModels;
                    // userId 0 selects the first user in name order, or null for an empty list.
                    // Any other id must match exactly one user or Single throws; for example,
                    // Refresh(true, 42) after saving user 42 reselects that user.
                    if (userId == 0) SelectedUser = userModels.FirstOrDefault();
                    else SelectedUser = userModels.Single(x => x.Id == userId);
                }
                catch (Exception e)
                {
                    throw e;
                }
                finally
                {
                    _performing = false;
                }
            }, TryHandleAuthCredentials);
        }

        #region properties

        public ObservableCollection<AuthUserModel> Users
        {
            get { return _users; }
            set
            {
                _users = value; 
                OnPropertyChanged("Users");
            }
        }

        public ObservableCollection<UserPermissionsModel> SelectedUserPermissions
        {
            get { return _selectedUserPermissions; }
            set
            {
                _selectedUserPermissions = value;
                OnPropertyChanged("SelectedUserPermissions");
            }
        }

        public UserPermissionsModel SelectedUserPermission
        {
            get { return _selectedUserPermission; }
            set
            {
                _selectedUserPermission = value;
                OnPropertyChanged("SelectedUserPermission");
            }
        }

        public AuthUserModel SelectedUser
        {
            get { return _selectedUser; }
            set
            {
                // Evaluated before the field changes, since SaveItemCommandCanExecute reads the
                // current user and its permissions, so pending edits are judged on the user being
                // left.
                var saveCommandCanExecute = SaveItemCommandCanExecute(null);
                var origValue = _selectedUser;

                // Assigning the current user again does nothing and raises no notification.
                if (value == _selectedUser) return;
                _selectedUser = value;

                // _performing is true inside Refresh's result callback and while a deletion moves
                // the selection, so these replace the selection without asking; user-driven
                // changes with unsaved edits ask first.
                if (!_performing && saveCommandCanExecute && !UIService.ShowQuestion("Le modifiche effettuate verranno perse: continuare?"))
                {
                    Debug.WriteLine("Selection Cancelled.");
                    // The field has already been changed. The old value is restored later at
                    // ContextIdle dispatcher priority, and SelectedUser is raised then, so the
                    // bound view returns to the old user after the current selection change has
                    // finished.
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        Debug.WriteLine("Dispatcher BeginInvoke Setting SelectedUser.");
                        _selectedUser = origValue;
                        OnPropertyChanged("SelectedUser");
                    }), DispatcherPriority.ContextIdle, null);
                }
                else
                {
                    // Leaving a user discards its edits: its handler is detached and its
                    // application user reset. A user still marked NewItem is dropped from Users
                    // and _claimsForUsers, so leaving an unsaved new user removes it.
                    if (origValue != null)
                    {
                        origValue.PropertyChanged -= OnSelectedUserPropertyChanged;
                        origValue.ResetApplicationUserToOriginalValue();
                        if (origValue.NewItem)
                        {
                            Users.Remove(origValue);
                            if (_claimsForUsers.ContainsKey(origValue)) _claimsForUsers.Remove(origValue);
                        }
                    }
                    // Only the selected user is observed, which keeps
                    // OnSelectedUserPropertyChanged working on the user currently shown.
                    if (_selectedUser != null) _selectedUser.PropertyChanged += OnSelectedUserPropertyChanged;

                    Debug.WriteLine("Selection applied.");
                    // Permissions are rebuilt before SelectedUser is raised, so the view receives
                    // the new user and its permissions together.
                    SetUserPermission();
                    OnPropertyChanged("SelectedUser");
                }
            }
        }

        private void OnSelectedUserPropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            // ApplicationUserForAllEnvs mirrors the all-environment claim with ClaimId 3. An empty
            // value with no claim does nothing. A value with no claim adds one for EnvId 0 marked
            // Changed. An empty value removes the existing claim. Any other value overwrites the
            // existing claim's value.
            if (string.Equals(e.PropertyName, "ApplicationUserForAllEnvs"))
            {
                if (SelectedUser == null) throw new InvalidOperationException("Expected not null SelectedUser");
                var userValue = SelectedUser.ApplicationUserForAllEnvs;
                var actualClaim = AllEnvClaims.Where(x => x.ClaimId == 3).FirstOrDefault();
                if (actualClaim == null)
                {
                    if (string.IsNullOrEmpty(userValue)) return;
                    actualClaim = new AuthClaimsEnvsModel { ClaimId = 3, EnvId = 0, Changed = true, ClaimValue = userValue };
                    AllEnvClaims.Add(actualClaim);
                }
                else
                {
                    if (string.IsNullOrEmpty(userValue))
                    {
                        AllEnvClaims.Remove(actualClaim);
                    }
                    else
                    {
                        var claimValue = actualClaim.ClaimValue;
                        // For a claim flagged FromDefault the comparison uses the Value from the
                        // claims list; for example, a default of "svc" and a user value of "SVC"
                        // change nothing, because the comparison ignores case.
                        if (actualClaim.FromDefault)
                        {
                            var claim = _claims.SingleOrDefault(x => x.Id == actualClaim.ClaimId);
                            if (claim == null)
                            {
                                var msg = $"Expected not null claim with id '{actualClaim.ClaimId}' in claims repository";
                                throw new InvalidOperationException(msg);
                            }
                            claimValue = claim.Value;
                        }
                        if (string.Equals(userValue, claimValue, StringComparison.InvariantCultureIgnoreCase)) return;
                        actualClaim.ClaimValue = userValue;
                    }
                }
                // Each environment permission shares AllEnvClaims, so each one is told to
                // re-evaluate its user-id properties. The early returns above skip this step when
                // nothing changed.
                foreach (var item in SelectedUserPermissions)
                {
                    item.PropagatePropertyChanged("IdUser");
                    item.PropagatePropertyChanged("IsIdUserInherited");
                    item.PropagatePropertyChanged("IsIdUserNotSpecified");
                }
            }
            else if (string.Equals(e.PropertyName, "InfrastructureRole"))
            {
                if (SelectedUser == null) throw new InvalidOperationException("Expected not null SelectedUser");
                // The new role is copied into the infrastructure permission, which then recomputes
                // its authorization.
                InfrastructureUserPermission.Role = SelectedUser.InfrastructureRole;
                InfrastructureUserPermission.RefreshAuthorization();
            }
        }

        /// <summary>
        /// Rebuilds the selected user's claim models by env_id: id 0 goes to AllEnvClaims, the
        /// non-production environment to InfrastructureUserPermission, and each other environment
        /// to one entry of SelectedUserPermissions.
        /// </summary>
        private void SetUserPermission()
        {
            if (SelectedUser == null)
            {
                // Writes the backing field directly, so no SelectedUserPermissions notification is
                // raised here.
                _selectedUserPermissions = new ObservableCollection<UserPermissionsModel>();
                return;
            }

            // Every user in Users needs an entry here, even if its value is null.
            if (!_claimsForUsers.ContainsKey(SelectedUser))
            {
                var msg = string.Format("Selected user with id '{0}' not found in the dictionary. Should never happen!", SelectedUser.Id);
                throw new InvalidOperationException(msg);
            }
            var userClaimsDto = _claimsForUsers[SelectedUser];
            // A user without claim data, such as one just added, takes the current time.
            _timeStamp = userClaimsDto?.timestamp ?? DateTime.Now;

            //ALL ENV CLAIMS
            var envClaims = userClaimsDto?.claims == null ? new List<AuthClaimsEnvsModel>() : userClaimsDto.claims.Where(x => x.env_id == 0).Select(x => new AuthClaimsEnvsModel(x)).ToList();
            AllEnvClaims = new ObservableCollection<AuthClaimsEnvsModel>(envClaims);

            //INFRASTRUCTURE PERMISSION
            var infrEnv = _environments.SingleOrDefault(x => !x.IsProduction);
            // The infrastructure environment is the only non-production one. SingleOrDefault
            // throws when two or more exist, and having none throws here.
            if (infrEnv == null) throw new InvalidOperationException("Expected NOT NULL Infrastructure Environment");
            var infrClaims = userClaimsDto?.claims == null ? new List<AuthClaimsEnvsModel>() : userClaimsDto.claims.Where(x => x.env_id == infrEnv.Id).Select(x => new AuthClaimsEnvsModel(x)).ToList();
            // The infrastructure permission takes the user's InfrastructureRole, and a new user
            // starts with it Allowed.
            InfrastructureUserPermission = new UserPermissionsModel(SelectedUser, new UserClaimsModelForEnv(infrEnv, infrClaims), _claims, AllEnvClaims, SelectedUser.InfrastructureRole);
            if (SelectedUser.NewItem) InfrastructureUserPermission.Allowed = true;

            //OTHER ENVs PERMISSIONS
            var permissions = _environments
                .Where(x => x.Id != infrEnv.Id)
                .Select(g =>
                {
                    var claims = userClaimsDto?.claims == null ? new List<AuthClaimsEnvsModel>() : userClaimsDto.claims.Where(x => x.env_id == g.Id).Select(x => new AuthClaimsEnvsModel(x)).ToList();
                    // Every other environment gets role "user"; for example, three environments
                    // with one non-production give two entries.
                    return new UserPermissionsModel(SelectedUser, new UserClaimsModelForEnv(g, claims), _claims, AllEnvClaims, "user");
                })
                .ToList();

            SelectedUserPermissions = new ObservableCollection<UserPermissionsModel>(permissions);
        }

        /// <summary>
        /// Assigned by SetUserPermission; read by the save logic and by the InfrastructureRole
        /// handler.
        /// </summary>
        internal UserPermissionsModel InfrastructureUserPermission { get; set; }

        #endregion properties

        #region Commands

        public ICommand AddItemCommand { get { return _addItemCommand; } }
        private void AddItemCommandExecute(object obj)
        {
            var model = new AuthUserModel();
            Users.Add(model);
            // The null entry keeps the dictionary in step with Users, so SetUserPermission finds
            // the key and builds empty claim sets.
            _claimsForUsers.Add(model, null);
            SelectedUser = model;
        }

        private bool AddItemCommandCanExecute(object obj)
        {
            // Disabled until Users is loaded and while an unsaved new user exists, so only one
            // user can be added at a time.
            return Users != null && !Users.Any(x => x.NewItem);
        }

        public ICommand RemoveItemCommand { get { return _removeItemCommand; } }
        /// <summary>
        /// After confirmation, a saved user is deleted through the repository in the background,
        /// and the returned bool drives removeUiAction. A user marked NewItem is removed locally by
        /// passing true directly.
        /// </summary>
        private void RemoveItemCommandExecute(object obj)
        {
            var selected = SelectedUser;
            if (selected == null) return;
            var confirm = UIService.ShowQuestion(string.Format("Confermare l'eliminazione dell'utente '{0}'?", selected.Name));
            if (!confirm) return;
            Action<object> removeUiAction = o =>
            {
                var result = (bool)o;
                if (result)
                {
                    Users.Remove(selected);
                    _claimsForUsers.Remove(selected);
                    // After deletion the selection moves to the last user, or null when the list
                    // is empty, without asking again about the deleted user's changes.
                    _performing = true;
                    try
                    {
                        SelectedUser = Users.LastOrDefault();
                    }
                    finally
                    {
                        _performing = false;
                    }
                }
                else
                {
                    var msg = string.Format("Eliminazione dell'oggetto '{0}' fallita", selected);
                    UIService.ShowError(msg);
                }
            };
            if (!selected.NewItem)
            {
                UIService.Async(() =>
                {
                    return _userRepository.Del(selected.Id);
                }, removeUiAction);
            }
            else removeUiAction(true);
        }

        private bool RemoveItemCommandCanExecute(object obj)
        {
            // The logged-in user cannot be removed.
            return SelectedUser != null && !SelectedUser.IsLoggedUser();
        }

        public ICommand CopyItemCommand { get { return _copyItemCommand; } }
        /// <summary>
        /// Creates a user from the name and password typed in the dialog, copies the selected
        /// user's claims to it through the repository, then reloads and selects the new user.
        /// </summary>
        private void CopyItemCommandExecute(object obj)
        {
            var selected = SelectedUser;
            if (selected == null || selected.NewItem) return;
            var dlg = new UserCopyInputDialog { Owner = Application.Current.MainWindow };
            var result = dlg.ShowDialog();
            if (result == null || !result.Value) return;

            var newUser = new AuthUserModel { Name = dlg.UserName, Password = dlg.UserPassword };
            // These claims cover the environment and all-environment claims, not infrastructure
            // ones. They only decide whether Copy runs; when there are none, the user is created
            // without copying.
            var userClaims = SelectedUserPermissions.SelectMany(x => x.ActualClaims).Concat(AllEnvClaims).ToList();
            var selectedDto = selected.ToDTO();
            UIService.Async(() =>
            {
                var newUserDto = newUser.ToDTO();

                var newId = _userRepository.Set(newUserDto);
                // A non-positive id from Set counts as failure and stops the copy before claims
                // are touched.
                if (newId <= 0) throw new InvalidOperationException("Errore nel salvataggio dell'utente");
                newUserDto.id = newId;
                if (!userClaims.Any()) return newUserDto.id;

                var result = _userRepository.Copy(selectedDto, newUserDto);
                Console.WriteLine("UserCopyCommandExecute: Result '{0}'", result);
                if (!result) throw new InvalidOperationException("Operazione di copia fallita");

                return newUserDto.id;
            }, o =>
            {
                var id = (int)o;
                // Refreshing with the new id selects the copy.
                Refresh(true, id);
            });
        }
        private bool CopyItemCommandCanExecute(object obj)
        {
            // Only a stored user without pending edits can be copied.
            return SelectedUser != null && !SelectedUser.NewItem && !SelectedUser.Changed;
        }

        public ICommand SaveItemCommand { get { return _saveItemCommand; } }
        private void SaveItemCommandExecute(object obj)
        {
            var selected = SelectedUser;
            if (selected == null)
            {
                Debug.WriteLine("SaveItemCommandExecute - SelectedUser NULL, this should never happen!");
                return;
            }
            if (string.IsNullOrEmpty(selected.Name))
            {
                UIService.ShowError("Nome utente obbligatorio"); 
                return;
            }
            // Validation runs before any repository call; missing fields stop the save with an
            // error message.
            var anyPermissionNotSpecified = SelectedUserPermissions.Any(x => x.IsIdUserNotSpecified || x.IsIdCompanyNotSpecified);
            if (anyPermissionNotSpecified)
            {
                UIService.ShowError("Completare correttamente i campi obbligatori"); 
                return;
            }
            // The full claim set is gathered on the calling thread, before the background work
            // starts: environment permissions, then all-environment claims, then infrastructure
            // claims, with the timestamp loaded in SetUserPermission.
            var userClaims = SelectedUserPermissions.SelectMany(x => x.ActualClaims).Concat(AllEnvClaims).Concat(InfrastructureUserPermission.ActualClaims).ToList();
            var userClaimsModel = new AuthUserClaimsEnvsModel { UserId = SelectedUser.Id, TimeStamp = _timeStamp, Claims = userClaims };
            UIService.Async(() =>
            {
                // The user record is written only when changed or new; claims are written every
                // time. After a user write, the user is read back so that the claims are saved
                // with the id returned by Set and the user's current timestamp.
                if (selected.Changed || selected.NewItem)
                {
                    var userDto = selected.ToDTO();
                    var result = _userRepository.Set(userDto);
                    if (result <= 0) throw new InvalidOperationException("Errore nel salvataggio dell'utente");

                    //ho salvato > reset Credenziali x la chiamata corrente
                    if (selected.IsLoggedUser()) RestHelper.SetCredentials(selected.Name, selected.Password);

                    //update timestamp
                    var tmpUserDto = _userRepository.Get(result);
                    if (tmpUserDto == null) throw new InvalidOperationException($"Utente con id {result} non trovato");
                    userClaimsModel.TimeStamp = tmpUserDto.timestamp;
                    userClaimsModel.UserId = tmpUserDto.id;
                }

                var userClaimsDto = userClaimsModel.ToDTO();
                var userClaimsResult = _userClaimRepository.Set(userClaimsDto);
                Debug.WriteLine("SaveItemCommandExecute: Result '{0}'", userClaimsResult);
                return null;
            }, o =>
            {
                // UserId is read after the background step may have replaced it, so a newly
                // created user is reselected by its stored id.
                Refresh(true, userClaimsModel.UserId);
            });
        }

        private bool SaveItemCommandCanExecute(object obj)
        {
            // A missing username or password disables saving whatever else changed. Otherwise
            // saving is enabled for a changed or new user, or for a change in any environment or
            // infrastructure permission. The setter and refresh also call it to detect unsaved
            // edits.
            if (SelectedUser == null) return false;
            var canSave = !SelectedUser.IsUsernameNotSpecified && !SelectedUser.IsPasswordNotSpecified;
            if (!canSave) return false;

            return SelectedUser.Changed || SelectedUser.NewItem ||
                           (SelectedUserPermissions != null && SelectedUserPermissions.Any(i => i.CanSave)) || InfrastructureUserPermission.Changed;
        }

        public ICommand RefreshAllItemsCommand { get { return _refreshAllItemsCommand; } }
        private void RefreshAllItemsCommandExecute(object obj)
        {
            var confirm = true;
            // The question is asked only when there are unsaved edits; without them the reload
            // happens directly.
            if (SaveItemCommandCanExecute(null)) confirm = UIService.ShowQuestion("Le modifiche effettuate verranno perse: continuare?");
            if (confirm) Refresh(true);
        }
        #endregion Commands
    }
}
