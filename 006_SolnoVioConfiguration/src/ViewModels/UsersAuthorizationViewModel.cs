using SolnoVio.Configuration.Extensions;
using SolnoVio.Configuration.Models;
using SolnoVio.Configuration.Repositories;
using SolnoVio.Configuration.Repositories.DTOs;
using SolnoVio.Configuration.Utilities;
using SolnoVio.Configuration.ViewModels.Base;
using SolnoVio.Configuration.ViewModels.Support;
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Linq;
using System.Windows;
using System.Windows.Input;
using System.Windows.Threading;

namespace SolnoVio.Configuration.ViewModels
{
    /// <summary>
    /// Edits one user at a time: the user record, a claim set shared by all environments, one
    /// infrastructure environment and the other environments. Any unsaved change to the selection
    /// prompts before it is lost.
    /// </summary>
    public class UsersAuthorizationViewModel : BaseViewModel
    {
        #region Internal fields
        /// <summary>
        /// Represents a wrapper around the users WepAPI.
        /// </summary>
        private readonly IUsersRepository _userRepository;
        /// <summary>
        /// Represents a wrapper around the environment WepAPI.
        /// </summary>
        private readonly IEnvsRepository _envRepository;
        /// <summary>
        /// Represents a wrapper around the claims WepAPI.
        /// </summary>
        private readonly IClaimsRepository _claimRepository;
        /// <summary>
        /// Represents a wrapper around the user-claims WepAPI.
        /// </summary>
        private readonly IUserClaimsRepository _userClaimRepository;

        /// <summary>
        /// The internal list of environment.
        /// </summary>
        private IList<AuthEnvModel> _environments;

        /// <summary>
        /// Contains the list of the claims defined.
        /// </summary>
        private IList<AuthClaimModel> _claims;
        /// <summary>
        /// Contains the mapping between an auth user model and his claims and envs repository dto.
        /// </summary>
        private IDictionary<AuthUserModel, IAuthUserClaimsEnvsDTO> _claimsForUsers;
        /// <summary>
        /// Specifies if the instance is performing an initialization.
        /// </summary>
        private bool _performing;

        /// <summary>
        /// Contains all the users.
        /// </summary>
        private ObservableCollection<AuthUserModel> _users;
        /// <summary>
        /// Contains the modified permissions of the selectd user.
        /// </summary>
        private ObservableCollection<UserPermissionsModel> _selectedUserPermissions;
        /// <summary>
        /// Contains the selected permission of the selected claim.
        /// </summary>
        private UserPermissionsModel _selectedUserPermission;
        /// <summary>
        /// Contains the TimeStamp for the user.
        /// </summary>
        private DateTime _timeStamp;
        /// <summary>
        /// Contains the value of the selected user.
        /// </summary>
        private AuthUserModel _selectedUser;
        /// <summary>
        /// Contains all the claims available for an environment.
        /// </summary>
        private ObservableCollection<AuthClaimsEnvsModel> AllEnvClaims;

        /// <summary>
        /// Contains an instance of an object that defines a command to be executed in response to commands
        /// that take action, are executed by the command source and leave the command manager in an indeterminate state.
        /// </summary>
        private readonly DelegateCommand _addItemCommand;
        /// <summary>
        /// Contains an instance of an object that defines a command to be executed in response to commands
        /// that take action, are executed by the command source and leave the command manager in an indeterminate state.
        /// </summary>
        private readonly DelegateCommand _removeItemCommand;
        /// <summary>
        /// Contains an instance of an object that defines a command to be executed in response to commands
        /// that take action, are executed by the command source and leave the command manager in an indeterminate state.
        /// </summary>
        private readonly DelegateCommand _copyItemCommand;
        /// <summary>
        /// Contains an instance of an object that defines a command to be executed in response to commands
        /// that take action, are executed by the command source and leave the command manager in an indeterminate state.
        /// </summary>
        private readonly DelegateCommand _saveItemCommand;
        /// <summary>
        /// Contains an instance of an object that defines a command to be executed in response to commands
        /// that take action, are executed by the command source and leave the command manager in an indeterminate state.
        /// </summary>
        private readonly DelegateCommand _refreshAllItemsCommand;
        #endregion

        #region Constructor

        /// <summary>
        /// Initializes a new instance of the <see cref="UsersAuthorizationViewModel"/> class.
        /// </summary>
        public UsersAuthorizationViewModel(IUIService uiService) : base(uiService)
        {
            _userRepository = new UsersRepository();
            _envRepository = new EnvsRepository();
            _claimRepository = new ClaimsRepository();
            _userClaimRepository = new UserClaimsRepository();

            _addItemCommand = new DelegateCommand(AddItemCommandExecute, AddItemCommandCanExecute);
            _removeItemCommand = new DelegateCommand(RemoveItemCommandExecute, RemoveItemCommandCanExecute);
            _copyItemCommand = new DelegateCommand(CopyItemCommandExecute, CopyItemCommandCanExecute);
            _saveItemCommand = new DelegateCommand(SaveItemCommandExecute, SaveItemCommandCanExecute);
            // Refresh has no CanExecute, so it is always enabled.
            _refreshAllItemsCommand = new DelegateCommand(RefreshAllItemsCommandExecute);

            // Keys are AuthUserModel instances. Entries are added when models are created and
            // removed with them.
            _claimsForUsers = new Dictionary<AuthUserModel, IAuthUserClaimsEnvsDTO>();
        }

        #endregion

        #region Methods

        /// <summary>
        /// This function will initialize the internal fields and properties to the initial value if the users are null (the first time
        /// it is performed) or after an event that requires to reset the class.
        /// </summary>
        /// <param name="force">Specifies if to force the refresh (irrispective if the instance had already been initialized or not: if 
        /// <c>False</c> and the instance had already been initialized the all function exits immediately without anything to do).</param>
        /// <param name="userId">Specifies if to force the selection of a particular user.</param>
        public void Refresh(bool force, int userId = 0)
        {
            // _users is null only before the first load, so the first call always loads. Later
            // calls reload only when force is true.
            if (_users != null && !force)
            {
                return;
            }

            UIService.Async(() =>
            {
                // Reload all authority data.
                var users = _userRepository.List();
                var environments = _envRepository.List(false);
                var claims = _claimRepository.List();

                // On for each id of the passed user we will have the list of valid claims and envs and if the user if a new user.
                IDictionary<int, IAuthUserClaimsEnvsDTO> claimsForUser = new Dictionary<int, IAuthUserClaimsEnvsDTO>();
                // On reload if the users repo was not null add the values to the dictionary.
                if (users != null)
                {
                    // This makes one user-claims request per user. Ids must be unique, because
                    // Dictionary.Add throws on a repeated key.
                    foreach (var u in users)
                    {
                        // Fetch claims and envs for the user.
                        var x = _userClaimRepository.Get(u.id);
                        // Add a new element in the dictionary or replace an existing elemente if found a claims/env model with the userid.
                        claimsForUser.Add(u.id, x);
                    }
                }

                // The element order here must match the casts in the completion handler: users,
                // environments, claims, then claims per user id.
                return new object[] { users, environments, claims, claimsForUser };
            },
            (result) =>
            {
                // Flag the initialization mode.
                _performing = true;
                // While _performing is true, the SelectedUser setter skips the unsaved-changes
                // question, so assigning SelectedUser during a reload never prompts. The finally
                // block clears the flag even when unpacking throws.
                try
                {
                    object[] x = (object[])result;

                    // Unpack the array.
                    IList<IAuthUserDTO> users = (IList<IAuthUserDTO>)x[0];
                    IList<IAuthEnvDTO> environments = (IList<IAuthEnvDTO>)x[1];
                    IList<IAuthClaimDTO> claims = (IList<IAuthClaimDTO>)x[2];
                    IDictionary<int, IAuthUserClaimsEnvsDTO> claimsPerUser = (IDictionary<int, IAuthUserClaimsEnvsDTO>)x[3];

                    // Update the representation.
                    _environments = environments != null
                        ? environments.Select(dto => new AuthEnvModel(dto)).ToList()
                        : new List<AuthEnvModel>();
                    // Null repository results become empty lists, so later LINQ calls on these
                    // fields never see null.
                    _claims = claims != null
                        ? claims.Select(dto => new AuthClaimModel(dto)).ToList()
                        : new List<AuthClaimModel>();

                    // Update the users representation.
                    var model = new ObservableCollection<AuthUserModel>(users == null
                        ? new List<AuthUserModel>()
                        : users.Select(dto => new AuthUserModel(dto)));

                    // Clear all existing references to the claims for users: their keys are the
                    // model instances that the reload replaces.
                    _claimsForUsers.Clear();

                    // Enumerate all users and update the claims for each of this.
                    foreach (var user in model)
                    {
                        // Add the reference.
                        _claimsForUsers.Add(user, claimsPerUser[user.Id]);

                        // First ensure we actually have the user id reference.
                        if (!claimsPerUser.ContainsKey(user.Id))
                        {
                            throw new InvalidOperationException("Key UserId not found in the dictionary. Should never happen!");
                        }
                        // Get the reference.
                        IAuthUserClaimsEnvsDTO i = claimsPerUser[user.Id];
                        // If not null and with a valid claims reference.
                        if (i != null)
                        {
                            // Update the claims references for the permissions.
                            IList<AuthClaimsEnvsDTO> applicationUserClaims = i.claims;
                            // If we have found something update the reference.
                            if (applicationUserClaims != null && applicationUserClaims.Any())
                            {
                                // These calls receive the raw DTO lists, not the model lists built
                                // above.
                                user.SetApplicationUserForAllEnvs(applicationUserClaims, claims);
                                // Update infrastructure role.
                                user.SetInfrastructureRole(applicationUserClaims, claims, environments);
                            }
                        }
                    }

                    // Set the reference.
                    Users = model;

                    // If not specified select the first element otherwise the one passed.
                    if (userId == 0)
                    {
                        // An empty user list selects null, which leaves the permission lists
                        // empty.
                        SelectedUser = model.FirstOrDefault();
                    }
                    else
                    {
                        // Single throws unless exactly one reloaded user has this id, so callers
                        // must pass an id that exists after the reload.
                        SelectedUser = model.Single(u => u.Id == userId);
                    }
                }
                catch (Exception ex)
                {
                    throw ex;
                }
                finally
                {
                    // Restore the initialization flag.
                    _performing = false;
                }
            },
            (ex) =>
            {
                // Handle the exception.
                TryHandleAuthCredentials(ex);
            });
        }


        #endregion

        #region User Properties

        /// <summary>
        /// Gets or sets all the users.
        /// </summary>
        public ObservableCollection<AuthUserModel> Users
        {
            get
            {
                return _users;
            }
            set
            {
                _users = value;

                // Notify a change to the property.
                OnPropertyChanged(nameof(Users));
            }
        }

        /// <summary>
        /// Gets or sets the selected user permissions changed.
        /// </summary>
        public ObservableCollection<UserPermissionsModel> SelectedUserPermissions
        {
            get
            {
                return _selectedUserPermissions;
            }
            set
            {
                _selectedUserPermissions = value;

                // Notify a change to the property.
                OnPropertyChanged(nameof(SelectedUserPermissions));
            }
        }

        /// <summary>
        /// Gets or sets the selected permission of the selected user.
        /// </summary>
        public UserPermissionsModel SelectedUserPermission
        {
            get
            {
                return _selectedUserPermission;
            }
            set
            {
                _selectedUserPermission = value;

                // Notify a change to the property.
                OnPropertyChanged(nameof(SelectedUserPermission));
            }
        }
        /// <summary>
        /// Gets or sets the selected user.
        /// </summary>
        public AuthUserModel SelectedUser
        {
            get
            {
                return _selectedUser;
            }
            set
            {
                // Determine if a change has occourred in the target.
                bool targetChanged = SaveItemCommandCanExecute(null);
                // Get current reference if any
                AuthUserModel origValue = _selectedUser;

                // If the user is not changind the original value then don't do anything
                if (value == _selectedUser)
                {
                    return;
                }

                // Update the reference
                _selectedUser = value;

                // Check if we have to warn the user
                if (!_performing && targetChanged && !UIService.ShowQuestion("Le modifiche effettuate verranno perse: continuare?"))
                {
                    // By now the setter has already stored the new value. The revert is queued at
                    // ContextIdle so it runs after the current binding update has finished, and
                    // the selector then re-reads the original user. A synchronous notification at
                    // this point would be raised in the middle of that update.
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        // Restore the original reference
                        _selectedUser = origValue;

                        // Notify a change to the property.
                        OnPropertyChanged(nameof(SelectedUser));
                    }), DispatcherPriority.ContextIdle);

                    // Handlers and permission lists stay as they were, because origValue remains
                    // the selected user.
                    return;
                }

                // Perform Remove from VM collections if item is new
                if (origValue != null)
                {
                    // Remove event handler on the user.
                    origValue.PropertyChanged -= OnSelectedUserPropertyChanged;

                    // Reset any applicationUserForAllEnvs to original value
                    origValue.ResetApplicationUserToOriginalValue();

                    // An unsaved user exists only in memory, so leaving it discards it. Together
                    // with AddItemCommandCanExecute this keeps at most one new user in Users.
                    if (origValue.NewItem)
                    {
                        // Remove from users collection
                        Users.Remove(origValue);

                        // After RemoveItemCommandExecute the user being left has already been
                        // dropped from Users and from the dictionary. Both removals must therefore
                        // tolerate a missing entry.
                        if (_claimsForUsers.ContainsKey(origValue))
                        {
                            // Remove from claim references.
                            _claimsForUsers.Remove(origValue);
                        }
                    }
                }

                // If there is an user handle the event on property changed
                if (_selectedUser != null)
                {
                    // Handle events on the user.
                    _selectedUser.PropertyChanged += OnSelectedUserPropertyChanged;
                }

                // Update the permissions
                SetUserPermission();

                // Notify a change to the property.
                OnPropertyChanged(nameof(SelectedUser));
            }
        }

        /// <summary>
        /// Handles changes in the selected user.
        /// </summary>
        /// <param name="sender">The object (<see cref="AuthUserModel"/>) that performs the event.</param>
        /// <param name="e">The instance <see cref="PropertyChangedEventArgs"/>.</param>
        private void OnSelectedUserPropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            if (string.Equals(e.PropertyName, nameof(AuthUserModel.ApplicationUserForAllEnvs)))
            {
                if (SelectedUser == null)
                {
                    throw new InvalidOperationException("Expected not null SelectedUser");
                }

                // Get the new user for all the envs
                var i = SelectedUser.ApplicationUserForAllEnvs;
                // Get the actual claim.
                var actualClaim = AllEnvClaims.Where(x => x.ClaimId == 3 /*Application user for all environments*/).FirstOrDefault();
                // If not found exit.
                if (actualClaim == null)
                {
                    // If actual claim is not found but no user has been selected then to remove
                    if (string.IsNullOrEmpty(i))
                    {
                        // Exit immediately
                        return;
                    }
                    else
                    {
                        // Create a new user model
                        actualClaim = new AuthClaimsEnvsModel() { ClaimId = 3, EnvId = 0, Changed = true, ClaimValue = i };
                        // Changed = true marks the new entry as a pending edit.
                        AllEnvClaims.Add(actualClaim);
                    }
                }
                else
                {
                    if (string.IsNullOrEmpty(i))
                    {
                        // Remove from the list
                        AllEnvClaims.Remove(actualClaim);
                    }
                    else
                    {
                        // Get the existing value.
                        string value = actualClaim.ClaimValue;
                        // If the claim is from default get the value from the complete claims list.
                        if (actualClaim.FromDefault)
                        {
                            var claimFound = _claims.SingleOrDefault(x => x.Id == actualClaim.ClaimId);
                            if (claimFound == null)
                            {
                                throw new InvalidOperationException($"Expected not null claim with id '{actualClaim.ClaimId}' in claims repository");
                            }

                            value = claimFound.Value;
                        }

                        // If new and old values are the same then do nothing
                        if (string.Equals(i, value, StringComparison.InvariantCultureIgnoreCase))
                        {
                            return;
                        }

                        // Update value with the new string.
                        actualClaim.ClaimValue = i;
                    }
                }

                // For each selected user permission propagate a changed properties
                foreach (var permission in SelectedUserPermissions)
                {
                    // The environment rows were built with AllEnvClaims, so their user fields are
                    // re-read after the shared claim changes.
                    permission.PropagatePropertyChanged(nameof(UserPermissionsModel.IdUser));
                    permission.PropagatePropertyChanged(nameof(UserPermissionsModel.IsIdUserInherited));
                    permission.PropagatePropertyChanged(nameof(UserPermissionsModel.IsIdUserNotSpecified));
                }
            }
            else if (string.Equals(e.PropertyName, nameof(AuthUserModel.InfrastructureRole)))
            {
                if (SelectedUser == null)
                {
                    throw new InvalidOperationException("Expected not null SelectedUser");
                }

                // Sync the value for infrastructure role.
                InfrastructureUserPermission.Role = SelectedUser.InfrastructureRole;
                // Refresh authorization on the ui side.
                InfrastructureUserPermission.RefreshAuthorization();
            }
        }

        /// <summary>
        /// Updates the permission reference for the selected user.
        /// </summary>
        private void SetUserPermission()
        {
            if (SelectedUser == null)
            {
                _selectedUserPermissions = new ObservableCollection<UserPermissionsModel>();
                return;
            }

            // First ensure we actually have the user id reference.
            if (!_claimsForUsers.ContainsKey(SelectedUser))
            {
                // Every model in Users must have a key here, possibly with a null value. Refresh
                // adds one per loaded user and AddItemCommandExecute adds one per new user.
                throw new InvalidOperationException($"Selected user with id '{SelectedUser.Id}' not found in the dictionary. Should never happen!");
            }

            // Get the reference.
            IAuthUserClaimsEnvsDTO userClaimsDto = _claimsForUsers[SelectedUser];
            // Save timestamp.
            _timeStamp = userClaimsDto != null ? userClaimsDto.timestamp : DateTime.Now;
            // Get a list of the env claims related to the current env (empty list if null).
            var claimsForUserAllEnv = userClaimsDto != null && userClaimsDto.claims != null
                ? userClaimsDto.claims.Where(x => x.env_id == 0 /*All environments*/).Select(x => new AuthClaimsEnvsModel(x)).ToList()
                : new List<AuthClaimsEnvsModel>();

            // All environment default claims.
            AllEnvClaims = new ObservableCollection<AuthClaimsEnvsModel>(claimsForUserAllEnv);

            // Gets the infrastructure env, sure is at least one infrastructure env (verified on read from the repository).
            var infrEnv = _environments.SingleOrDefault(x => !x.IsProduction);
            if (infrEnv == null)
            {
                throw new InvalidOperationException($"Expected NOT NULL Infrastructure Environment");
            }

            // Get the claims from the passed list of claims for user in the infrastructure environment.
            var claimsForInfrastructureEnv = userClaimsDto != null && userClaimsDto.claims != null
                ? userClaimsDto.claims.Where(x => x.env_id == infrEnv.Id).Select(x => new AuthClaimsEnvsModel(x)).ToList()
                : new List<AuthClaimsEnvsModel>();

            // Update the infrastructure user permissions
            InfrastructureUserPermission = new UserPermissionsModel(SelectedUser, new UserClaimsModelForEnv(infrEnv, claimsForInfrastructureEnv),
                _claims, AllEnvClaims, SelectedUser.InfrastructureRole);

            // If a new user is being added switch to allowed.
            if (SelectedUser.NewItem)
            {
                // A new user starts allowed on the infrastructure environment.
                InfrastructureUserPermission.Allowed = true;
            }

            // Gets the dependant environments (those different from the infrastructure).
            var dependantEnvs = _environments.Where(x => x.Id != infrEnv.Id);
            // Create the map for all the not infrastructure envs, and the claims related to each of this
            var claimsForDependantEnvs = dependantEnvs.Select(g =>
            {
                // Gets the claims for the required environment and user.
                var claimsForRequiredEnv = userClaimsDto != null && userClaimsDto.claims != null
                    ? userClaimsDto.claims.Where(x => x.env_id == g.Id).Select(x => new AuthClaimsEnvsModel(x)).ToList()
                    : new List<AuthClaimsEnvsModel>(); // empty list

                // Create the class referencing the env and the claims
                return new UserPermissionsModel(SelectedUser, new UserClaimsModelForEnv(g, claimsForRequiredEnv), _claims, AllEnvClaims, "user");
            }).ToList();

            // Convert the list to an ObservableCollection.
            var model = new ObservableCollection<UserPermissionsModel>(claimsForDependantEnvs);

            // Assign the value.
            SelectedUserPermissions = model;
        }

        /// <summary>
        /// Gets or sets the model that represents the permissions of the selected user 
        /// against the infrastructure environment.
        /// </summary>
        internal UserPermissionsModel InfrastructureUserPermission { get; set; }

        #endregion

        #region Commands

        /// <summary>
        /// Gets the command that adds a new user.
        /// </summary>
        public ICommand AddItemCommand { get { return _addItemCommand; } }
        /// <summary>
        /// Method invoked when the <see cref="DelegateCommand"/> <see cref="_addItemCommand"/> is executed.
        /// </summary>
        /// <param name="obj">The parameter (not used).</param>
        private void AddItemCommandExecute(object obj)
        {
            var newOne = new AuthUserModel();
            // Add the new user
            Users.Add(newOne);
            // Not necessary, but just for completeness.
            _claimsForUsers.Add(newOne, null);

            // Select the newly created user (enable the save option)
            SelectedUser = newOne;
        }
        /// <summary>
        /// Method invoked when the <see cref="System.Windows.Input.ICommand.CanExecute"/> method is executed.
        /// </summary>
        /// <param name="obj">The parameter (not used).</param>
        private bool AddItemCommandCanExecute(object obj)
        {
            // If there are no users loaded then doesn't allow adding new users.
            if (Users == null)
            {
                return false;
            }
            // No new users must be present.
            return !Users.Any(x => x.NewItem);
        }

        /// <summary>
        /// Gets the command that remove a user.
        /// </summary>
        public ICommand RemoveItemCommand { get { return _removeItemCommand; } }
        /// <summary>
        /// Method invoked when the <see cref="DelegateCommand"/> <see cref="_removeItemCommand"/> is executed.
        /// </summary>
        /// <param name="obj">The parameter (not used).</param>
        private void RemoveItemCommandExecute(object obj)
        {
            // Sure of the model existence
            var item = SelectedUser;
            if (item == null)
            {
                return;
            }

            // Ask to confirm
            if (!UIService.ShowQuestion($"Confermare l'eliminazione dell'utente '{item.Name}'?"))
            {
                return;
            }

            // The worker result is cast to bool, so Del's return value must be a bool.
            Action<object> postAction = o =>
            {
                // Sure of the property.
                if ((bool)o)
                {
                    // Remove from the observablecollection
                    Users.Remove(item);
                    // Remove from claims references.
                    _claimsForUsers.Remove(item);

                    // Select the last item, if any.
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
                    string msg = $"Eliminazione dell'oggetto '{item}' fallita";

                    // Notify for the insert/update outcome.
                    UIService.ShowError(msg);
                }
            };

            // If item is new remove from the view model collection only
            if (!item.NewItem)
            {
                UIService.Async(() =>
                {
                    // Perform delete using the repository
                    return _userRepository.Del(item.Id);
                },
                postAction);
            }
            else
            {
                // Invoke passing already a true.
                postAction(true);
            }
        }
        /// <summary>
        /// Method invoked when the <see cref="System.Windows.Input.ICommand.CanExecute"/> method is executed.
        /// </summary>
        /// <param name="obj">The parameter (not used).</param>
        private bool RemoveItemCommandCanExecute(object obj)
        {
            var model = SelectedUser;
            // If no model is selected, then return false
            if (model == null)
            {
                return false;
            }

            // Doesn't allow to remove the logged user.
            return !model.IsLoggedUser();
        }

        /// <summary>
        /// Gets the command that copies a user.
        /// </summary>
        public ICommand CopyItemCommand { get { return _copyItemCommand; } }
        /// <summary>
        /// Method invoked when the <see cref="DelegateCommand"/> <see cref="_copyItemCommand"/> is executed.
        /// </summary>
        /// <param name="obj">The parameter (not used).</param>
        private void CopyItemCommandExecute(object obj)
        {
            // Sure of the original user existence
            var original = SelectedUser;
            // A new user has no stored record to copy from.
            if (original == null || original.NewItem)
            {
                return;
            }

            // Show a confirmation message to the user
            var inputDialog = new UserCopyInputDialog();
            // Setting Owner keeps the dialog attached to the main window.
            inputDialog.Owner = Application.Current.MainWindow;

            // Launch window
            bool? result = inputDialog.ShowDialog();

            // Checks for the return value
            if (result == null || !result.Value)
            {
                return;
            }

            // Creates the new user
            AuthUserModel newUser = new AuthUserModel()
            {
                Name = inputDialog.UserName,
                Password = inputDialog.UserPassword
            };

            // The source's claims and record are read here, on the UI thread, so a selection
            // change while the copy runs does not change the source.
            var sourceClaims = SelectedUserPermissions
                .SelectMany(x => x.ActualClaims)
                .Concat(AllEnvClaims)
                .ToList();
            var originalDTO = original.ToDTO();

            UIService.Async(() =>
            {
                // Creates the new user
                var newDTOUser = newUser.ToDTO();
                var result2 = _userRepository.Set(newDTOUser);
                // A non-positive id from Set means the insert failed.
                if (result2 <= 0)
                {
                    throw new InvalidOperationException("Errore nel salvataggio dell'utente");
                }
                newDTOUser.id = result2;

                // If the source user has no claims envs then there is no copy required
                // (note: empty user claims will not be added).
                var anyChangedClaimEnv = sourceClaims.Any();
                // The claim copy runs when the source user or the all-environment set has any
                // claim. Otherwise the copy gets just name and password.
                if (!anyChangedClaimEnv)
                {
                    // No changes to the user claims.
                    return newDTOUser.id;
                }

                // Performs the copy command and get the result.
                var r = _userRepository.Copy(originalDTO, newDTOUser);
                Console.WriteLine("UserCopyCommandExecute: Result '{0}'", r);

                // Exit on error.
                if (!r)
                {
                    throw new InvalidOperationException("Operazione di copia fallita");
                }

                // Return the reference of the new user
                return newDTOUser.id;
            },
            (o) =>
            {
                var userId = (int)o;

                // Force the refresh of the UI.
                Refresh(true, userId);
            });
        }
        /// <summary>
        /// Method invoked when the <see cref="System.Windows.Input.ICommand.CanExecute"/> method is executed.
        /// </summary>
        /// <param name="obj">The parameter (not used).</param>
        private bool CopyItemCommandCanExecute(object obj)
        {
            var item = SelectedUser;
            if (item == null)
            {
                return false;
            }

            // Can cope only if not copying a new and modified item.
            return !item.NewItem && !item.Changed;
        }

        /// <summary>
        /// Gets the command that saves a user.
        /// </summary>
        public ICommand SaveItemCommand { get { return _saveItemCommand; } }
        /// <summary>
        /// Method invoked when the <see cref="DelegateCommand"/> <see cref="_saveItemCommand"/> is executed.
        /// </summary>
        /// <param name="obj">The parameter (not used).</param>
        private void SaveItemCommandExecute(object obj)
        {
            // Sure of the model existence
            var item = SelectedUser;
            if (item == null)
            {
                return;
            }

            // Notify for validation
            if (string.IsNullOrEmpty(item.Name))
            {
                UIService.ShowError("Nome utente obbligatorio");
                return;
            }

            // Every environment row must have its user and company set before anything is sent.
            if (SelectedUserPermissions.Any(x => x.IsIdUserNotSpecified || x.IsIdCompanyNotSpecified))
            {
                UIService.ShowError("Completare correttamente i campi obbligatori");
                return;
            }

            // Get the list of the real claims.
            var realClaims = SelectedUserPermissions.SelectMany(x => x.ActualClaims)
                .Concat(AllEnvClaims)
                .Concat(InfrastructureUserPermission.ActualClaims)
                .ToList();
            // Create the parameter model.
            AuthUserClaimsEnvsModel newModelClaim = new AuthUserClaimsEnvsModel() { UserId = SelectedUser.Id, TimeStamp = _timeStamp, Claims = realClaims };

            UIService.Async(() =>
            {
                // If the user has been changed or is new then perform an update on that user.
                if (item.Changed || item.NewItem)
                {
                    // Save user model.
                    IAuthUserDTO userDTO = item.ToDTO();

                    // Invoke the action on the model.
                    int result = _userRepository.Set(userDTO);
                    if (result <= 0)
                    {
                        throw new InvalidOperationException("Errore nel salvataggio dell'utente");
                    }
                    // The credentials are replaced before the Get below, so a user who changed
                    // their own password is re-read with the new password.
                    if (item.IsLoggedUser())
                    {
                        // If the user is iserting/updating itself then retrieve credentials
                        // This will ocourr when a new user is about to be inserted in the application.
                        RestHelper.SetCredentials(item.Name, item.Password);
                    }

                    // Update the value in memory, this is required because on inserting
                    // if the user does not insert the now timestamp will be wrong
                    var dto = _userRepository.Get(result);
                    if (dto == null)
                    {
                        throw new InvalidOperationException($"Utente con id {result} non trovato");
                    }

                    // Update timestamp with new value for user claims.
                    newModelClaim.TimeStamp = dto.timestamp;
                    // The claims are written under the stored id, and the completion handler
                    // reloads and selects that same id.
                    newModelClaim.UserId = dto.id;
                }

                // Performs the set claims env for user command and get the result.
                _userClaimRepository.Set(newModelClaim.ToDTO());

                // There are no outputs
                return null;
            },
            (o) =>
            {
                // Force refresh of the UI.
                Refresh(true, newModelClaim.UserId);
            });
        }
        /// <summary>
        /// Method invoked when the <see cref="System.Windows.Input.ICommand.CanExecute"/> method is executed.
        /// </summary>
        /// <param name="obj">The parameter (not used).</param>
        private bool SaveItemCommandCanExecute(object obj)
        {
            var item = SelectedUser;
            if (item == null)
            {
                return false;
            }
            // A missing username or password disables saving even for a new user.
            if (item.IsUsernameNotSpecified || item.IsPasswordNotSpecified)
            {
                return false;
            }

            // The save command is applicable if an item is changed or new, or some claim permission for the user has been changed
            if (!item.Changed && !item.NewItem)
            {
                // && binds tighter than ||: pending environment rows or a changed infrastructure
                // row enable saving.
                return SelectedUserPermissions != null && SelectedUserPermissions.Any(i => i.CanSave) ||
                       InfrastructureUserPermission.Changed;
            }

            return true;
        }

        /// <summary>
        /// Gets the command that refresh the content of hte page.
        /// </summary>
        public ICommand RefreshAllItemsCommand { get { return _refreshAllItemsCommand; } }
        /// <summary>
        /// Method invoked when the <see cref="DelegateCommand"/> <see cref="_refreshAllItemsCommand"/> is executed.
        /// </summary>
        /// <param name="obj">The parameter (not used).</param>
        private void RefreshAllItemsCommandExecute(object obj)
        {
            bool directExecution = true;
            // If any changes has been made confirm before exiting
            if (SaveItemCommandCanExecute(null))
            {
                // SaveItemCommandCanExecute doubles as the dirty check. With no pending edits the
                // reload runs without asking.
                directExecution = UIService.ShowQuestion("Le modifiche effettuate verranno perse: continuare?");
            }

            // Perform the directly or after notified from the user
            if (directExecution)
            {
                // Force refresh of all the items
                Refresh(true);
            }
        }

        #endregion
    }
}
