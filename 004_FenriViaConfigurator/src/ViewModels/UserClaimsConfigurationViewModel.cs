/*
 * Drives a WPF screen for editing which claims each user holds, grouped by environment. Refresh
 * loads environments, claims and users in the background. Selecting a user then loads that user's
 * claims and splits them into one tab entry per environment, adding an environment-id-0 entry at
 * the front when none was loaded. SelectedEnv and SelectedIndex keep the environment picker and
 * the active tab in step: each setter updates the other, and equality checks stop the loop.
 * Commands add environments or claims to the in-memory tabs, copy claims from another user, or
 * save them with the load timestamp, and CanSave guards user switches and reloads against losing
 * unsaved edits.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using System.Windows;
using System.Windows.Input;
using System.Windows.Threading;

using FenriVia.Configurator.Models;
using FenriVia.Configurator.Repositories;
using FenriVia.Configurator.Repositories.DTOs;
using FenriVia.Configurator.ViewModels.Base;
using FenriVia.Configurator.ViewModels.Support;

namespace FenriVia.Configurator.ViewModels
{
    public class UserClaimsConfigurationViewModel : BaseViewModel
    {
        /// <summary>
        /// Kept as the specific interface for tab handling (InitTabs, AddTab); dialogs and
        /// background work go through the base class's UIService.
        /// </summary>
        private readonly IUserClaimsUIService _uiService;

        private readonly IUsersRepository _usersRepository;
        private readonly IEnvsRepository _envsRepository;
        private readonly IClaimsRepository _claimsRepository;
        /// <summary>
        /// Per-user claim sets: Get loads one user's claims with a timestamp, and Set writes them
        /// back.
        /// </summary>
        private readonly IUserClaimsRepository _repository;

        private ObservableCollection<AuthEnvModel> _envsData;
        private AuthEnvModel _selectedEnv;
        /// <summary>
        /// Position in ItemsData of the active tab.
        /// </summary>
        private int _selectedIndex;

        private ObservableCollection<AuthClaimModel> _claimsData;
        private AuthClaimModel _selectedClaim;

        private ObservableCollection<AuthUserModel> _usersData;
        /// <summary>
        /// Timestamp of the selected user's last loaded claim set, sent back unchanged by Save.
        /// </summary>
        private DateTime _timeStamp;

        private AuthUserModel _selectedUser;

        private ObservableCollection<UserClaimsModelForEnv> _itemsData;

        private readonly DelegateCommand _userCopyCommand;
        private readonly DelegateCommand _addNewEnvCommand;
        private readonly DelegateCommand _addNewClaimCommand;
        private readonly DelegateCommand _viewFlatListCommand;
        private readonly DelegateCommand _saveCommand;
        /// <summary>
        /// True only while Refresh applies loaded data, so that CanSave reads false meanwhile.
        /// </summary>
        private bool _forceNotEdited;

        private readonly DelegateCommand _refreshAllItemsCommand;

        public UserClaimsConfigurationViewModel(IUserClaimsUIService uiService)
            : base(uiService)
        {
            _uiService = uiService;

            // Repositories are created here rather than received from the caller.
            _usersRepository = new UsersRepository();
            _envsRepository = new EnvsRepository();
            _claimsRepository = new ClaimsRepository();
            _repository = new UserClaimsRepository();

            _userCopyCommand = new DelegateCommand(UserCopyCommandExecute, UserCopyCommandCanExecute);
            _addNewEnvCommand = new DelegateCommand(AddNewEnvCommandExecute, AddNewEnvCommandCanExecute);
            _addNewClaimCommand = new DelegateCommand(AddNewClaimCommandExecute, AddNewClaimCommandCanExecute);
            _viewFlatListCommand = new DelegateCommand(ViewFlatListCommandExecute, ViewFlatListCommandCanExecute);
            _saveCommand = new DelegateCommand(SaveCommandExecute, SaveCommandCanExecute);

            // Built without a can-execute delegate, so reloading is always available.
            _refreshAllItemsCommand = new DelegateCommand(RefreshAllItemsCommandExecute);
        }

        /// <summary>
        /// Does nothing when users are already loaded and force is false. With userId 0 the first
        /// user is selected; otherwise Single picks the user with that Id and throws unless exactly
        /// one matches.
        /// </summary>
        public void Refresh(bool force, int userId = 0)
        {
            if (UsersData != null && !force)
                return;

            UIService.Async(() =>
                {
                    var repEnvs = _envsRepository.List(false);
                    var repClaims = _claimsRepository.List();
                    var repUsers = _usersRepository.List();

                    return new object[] { repEnvs, repClaims, repUsers };
                },
                (result) =>
                {
                    // Raised while the loaded data is applied so CanSave stays false while
                    // SelectedUser is reassigned at the end, which keeps the unsaved-changes
                    // question from appearing during a refresh or after a save.
                    _forceNotEdited = true;

                    // The casts below depend on the array order built above: envs, claims, users.
                    var results = (object[])result;

                    IList<IAuthEnvDTO> repEnvs = (IList<IAuthEnvDTO>)results[0];
                    var envsDst = repEnvs.Select(dto => new AuthEnvModel(dto));
                    var envsData = new ObservableCollection<AuthEnvModel>(envsDst);
                    EnvsData = envsData;
                    // EnvsData is filled before SelectedUser is assigned, so the claim load
                    // started by that setter can map environment ids through it.
                    SelectedEnv = envsData.FirstOrDefault();

                    IList<IAuthClaimDTO> repClaims = (IList<IAuthClaimDTO>)results[1];
                    var claimsDst = repClaims.Select(dto => new AuthClaimModel(dto));
                    var claimsData = new ObservableCollection<AuthClaimModel>(claimsDst);
                    ClaimsData = claimsData;
                    SelectedClaim = claimsData.FirstOrDefault();

                    IList<IAuthUserDTO> repUsers = (IList<IAuthUserDTO>)results[2];

                    var usersDst = repUsers.Select(dto => new AuthUserModel(dto));
                    var usersData = new ObservableCollection<AuthUserModel>(usersDst);
                    UsersData = usersData;
                    // The users are new model instances, so the ReferenceEquals check in
                    // SelectedUser never matches the old object, and claims reload even when the
                    // same Id is reselected.
                    if (userId == 0)
                        SelectedUser = usersData.FirstOrDefault();
                    else
                        SelectedUser = usersData.Single(x => x.Id == userId);

                    _forceNotEdited = false;
                }, TryHandleAuthCredentials);
        }

        public ObservableCollection<AuthEnvModel> EnvsData
        {
            get
            {
                return _envsData;
            }
            set
            {
                _envsData = value;
                OnPropertyChanged("EnvsData");
            }
        }

        /// <summary>
        /// Switching environments moves the active tab to that environment's entry if one exists.
        /// Otherwise SelectedIndex is left alone, and IsEnvironmentAdded may turn false.
        /// </summary>
        public AuthEnvModel SelectedEnv
        {
            get
            {
                return _selectedEnv;
            }
            set
            {
                if (Equals(_selectedEnv, value)) return;
                _selectedEnv = value;

                OnPropertyChanged("SelectedEnv");

                OnPropertyChanged("IsEnvironmentAdded");

                if (ItemsData == null || _selectedEnv == null)
                    return;

                var selectedEnvData = ItemsData.SingleOrDefault(i => i.EnvId == _selectedEnv.Id);
                if (selectedEnvData == null)
                    return;

                var index = ItemsData.IndexOf(selectedEnvData);
                // The SelectedIndex setter assigns this same environment back; the Equals check
                // above ends the round trip.
                SelectedIndex = index;
            }
        }

        public int SelectedIndex
        {
            get
            {
                return _selectedIndex;
            }

            set
            {
                if (Equals(_selectedIndex, value)) return;
                _selectedIndex = value;

                OnPropertyChanged("SelectedIndex");

                // Reads the tab at the new index; the SelectedEnv sync below depends on it.
                var data = ItemsData[_selectedIndex];
                var selectedEnvId = data.EnvId;
                // The environment-id-0 tab does not belong to any one environment, so the picker
                // keeps its current environment while it is shown.
                if (data.EnvId == 0)
                    return;

                SelectedEnv = EnvsData.SingleOrDefault(x => x.Id == selectedEnvId);
            }
        }

        public ObservableCollection<AuthClaimModel> ClaimsData
        {
            get
            {
                return _claimsData;
            }
            set
            {
                _claimsData = value;
                OnPropertyChanged("ClaimsData");
            }
        }

        public AuthClaimModel SelectedClaim
        {
            get
            {
                return _selectedClaim;
            }
            set
            {
                if (Equals(_selectedClaim, value)) return;
                _selectedClaim = value;

                OnPropertyChanged("SelectedClaim");
            }
        }

        public ObservableCollection<AuthUserModel> UsersData
        {
            get
            {
                return _usersData;
            }
            set
            {
                _usersData = value;
                OnPropertyChanged("UsersData");
            }
        }

        /// <summary>
        /// True when every tab has EnvId 0, or when a tab exists for SelectedEnv. Example: tabs [0]
        /// gives true for any environment; tabs [0, 3] gives true for environment 3 and false for
        /// 5.
        /// </summary>
        public bool IsEnvironmentAdded
        {
            get
            {
                if (SelectedEnv == null || ItemsData == null)
                    return false;

                var envId = SelectedEnv.Id;
                if (ItemsData.All(x => x.EnvId == 0))
                    return true;

                return ItemsData.Any(x => x.EnvId == envId);
            }
        }

        public AuthUserModel SelectedUser
        {
            get
            {
                return _selectedUser;
            }
            set
            {
                // Compared by reference, since Refresh always builds new user instances.
                if (ReferenceEquals(_selectedUser, value)) return;
                var origValue = _selectedUser;
                _selectedUser = value;

                // ItemsData still holds the previous user's tabs here, so CanSave reports that
                // user's pending edits.
                if (CanSave)
                {
                    if (!UIService.ShowQuestion("Le modifiche effettuate e non salvate verranno perse: continuare?"))
                    {
                        // The old user is restored at ContextIdle priority, after the dispatcher
                        // finishes the current change. The raised PropertyChanged then moves the
                        // bound selection back; the tabs were never reloaded.
                        Application.Current.Dispatcher.BeginInvoke((Action)(() =>
                        {
                            _selectedUser = origValue;
                            OnPropertyChanged("SelectedUser");
                        }), DispatcherPriority.ContextIdle, null);
                        return;
                    }
                }

                OnPropertyChanged("SelectedUser");

                // A null selection keeps the previous tabs.
                if (_selectedUser == null)
                    return;

                // Captured so the completion callback can tell whether this user is still
                // selected.
                var loadUser = _selectedUser;
                UIService.Async(() =>
                    {
                        var userId = loadUser.Id;
                        return _repository.Get(userId);

                    },
                    (result) =>
                    {
                        // A load that ends after another user was selected is dropped.
                        if (!ReferenceEquals(loadUser, _selectedUser)) return;
                        var rep = (IAuthUserClaimsEnvsDTO)result;

                        // Stored for the optimistic check carried by Save.
                        _timeStamp = rep.timestamp;

                        // A null claims list is treated as empty; claims are grouped by EnvId.
                        var claimsEnv = (rep.claims ?? new List<AuthClaimsEnvsDTO>()).Select(x => new AuthClaimsEnvsModel(x))
                                      .GroupBy(i => i.EnvId).ToList();

                        // Each group is matched to an environment in EnvsData, or to AllEnvModel
                        // when the key is 0 and no environment has that Id. Groups with no match
                        // are dropped. Example: claims in environments 0, 3 and 99, where 99 is
                        // not in EnvsData, give tabs [0, 3].
                        var itemsData = claimsEnv.Select(g =>
                                                    {
                                                        var env = EnvsData.SingleOrDefault(i => i.Id == g.Key);
                                                        if (env == null && g.Key == 0)
                                                            env = UserClaimsModelForEnv.AllEnvModel;
                                                        return new
                                                        {
                                                            env,
                                                            items = g.ToList()
                                                        };
                                                    })
                                              .Where(o => o.env != null)
                                              .Select(o => new UserClaimsModelForEnv(o.env, o.items))
                                              .OrderBy(o => o.EnvId)
                                              .ToList();

                        // When no environment-0 group was loaded, an empty AllEnvModel tab is put
                        // first, e.g. claims only in environment 5 give tabs [0, 5].
                        if (itemsData.All(x => x.EnvId != 0))
                        {
                            itemsData.Insert(0, new UserClaimsModelForEnv(UserClaimsModelForEnv.AllEnvModel,
                                                                          new List<AuthClaimsEnvsModel>()));
                        }

                        // Going through the setter rebuilds the UI tabs and selects index 0.
                        ItemsData = new ObservableCollection<UserClaimsModelForEnv>(itemsData);

                    }, null);
            }
        }

        /// <summary>
        /// Every assignment, even null, reinitialises the UI tabs before notifying bindings.
        /// </summary>
        public ObservableCollection<UserClaimsModelForEnv> ItemsData
        {
            get
            {
                return _itemsData;
            }
            set
            {
                _itemsData = value;

                _uiService.InitTabs(_itemsData);

                OnPropertyChanged("ItemsData");

                OnPropertyChanged("IsEnvironmentAdded");

                if (_itemsData == null || _itemsData.Count == 0)
                    return;

                // When SelectedIndex is already 0 its setter returns early and does not re-sync
                // SelectedEnv.
                SelectedIndex = 0;
            }
        }

        public ICommand UserCopyCommand
        {
            get
            {
                return _userCopyCommand;
            }
        }

        /// <summary>
        /// Asks for confirmation only if the current user holds any claim in any tab, because the
        /// copy replaces them. The source user is picked from all users except the selected one.
        /// </summary>
        private void UserCopyCommandExecute(object obj)
        {
            var doIt = true;
            if (ItemsData != null && ItemsData.SelectMany(x => x).Any())
                doIt = UIService.ShowQuestion("ATTENZIONE: la clonazione di utente comporta la perdita delle attuali Claim associate.\n\nProcedere con l'operazione?");

            if (!doIt)
                return;

            // A copy, so removing the target user leaves UsersData untouched.
            var users = new ObservableCollection<AuthUserModel>(UsersData);
            users.Remove(SelectedUser);

            var sourceUser = UIService.InputUserDialog(users);
            if (sourceUser == null)
                return;

            UIService.Async(() =>
                {
                    // Argument order is source first, target second. The result is only logged,
                    // and the refresh below runs whatever it is.
                    var result = _usersRepository.Copy(sourceUser.ToDTO(), SelectedUser.ToDTO());
                    Console.WriteLine($"UserCopyCommandExecute: Result '{result}'");
                    return null;
                },
                (o) =>
                {
                    // Reloads everything and reselects the target user by Id; _forceNotEdited
                    // prevents the unsaved-changes question during this reselect.
                    Refresh(true, SelectedUser.Id);
                }, null);
        }

        private bool UserCopyCommandCanExecute(object obj)
        {
            // Needs at least one user besides the selected one to copy from.
            return (UsersData != null && UsersData.Count > 1 && SelectedUser != null);
        }

        public ICommand AddNewEnvCommand
        {
            get
            {
                return _addNewEnvCommand;
            }
        }

        /// <summary>
        /// Adds a tab for SelectedEnv. For an environment Id above 0, the tab starts with the
        /// ClaimsData entry whose Id is 10, valued "true". Single throws if that claim is absent.
        /// Other Ids get an empty tab.
        /// </summary>
        private void AddNewEnvCommandExecute(object obj)
        {
            var selectedEnv = SelectedEnv;

            IList<AuthClaimsEnvsModel> claims = new List<AuthClaimsEnvsModel>();
            if (selectedEnv.Id > 0)
            {
                var claimAdmin = ClaimsData.Single(x => x.Id == 10);
                claims.Add(new AuthClaimsEnvsModel
                {
                    EnvId = selectedEnv.Id,
                    EnvDescr = selectedEnv.Description,

                    ClaimId = claimAdmin.Id,
                    ClaimDescr = claimAdmin.Type,
                    ClaimValue = "true"
                });
            }

            var itemsData = new UserClaimsModelForEnv(selectedEnv, claims);
            // Only this tab is added to the UI. The ItemsData setter is bypassed, so InitTabs does
            // not rebuild the others.
            ItemsData.Add(itemsData);
            _uiService.AddTab(itemsData);

            // Makes the new tab active; SelectedEnv already matches it.
            SelectedIndex = ItemsData.IndexOf(itemsData);
            // Raised by hand because Add on the collection does not run the ItemsData setter.
            OnPropertyChanged("IsEnvironmentAdded");
        }

        private bool AddNewEnvCommandCanExecute(object obj)
        {
            if (ItemsData == null || SelectedEnv == null)
                return false;

            // Enabled only when no tab exists yet for the selected environment, so each
            // environment gets at most one tab.
            return ItemsData.All(i => i.EnvId != SelectedEnv.Id);
        }

        public ICommand AddNewClaimCommand
        {
            get
            {
                return _addNewClaimCommand;
            }
        }

        /// <summary>
        /// Adds SelectedClaim to the active tab with no ClaimValue. Env fields come from the tab
        /// rather than from SelectedEnv.
        /// </summary>
        private void AddNewClaimCommandExecute(object obj)
        {
            var itemsData = ItemsData[SelectedIndex];
            var claimData = new AuthClaimsEnvsModel
            {
                EnvId = itemsData.EnvId,
                EnvDescr = itemsData.EnvDesc,

                ClaimId = SelectedClaim.Id,
                ClaimDescr = SelectedClaim.Type
            };

            itemsData.Add(claimData);
        }

        private bool AddNewClaimCommandCanExecute(object obj)
        {
            if (!IsEnvironmentAdded)
                return false;

            if (ItemsData == null || SelectedClaim == null)
                return false;

            if (SelectedEnv == null)
                return false;

            var itemsData = ItemsData[SelectedIndex];
            if (itemsData == null)
                return false;

            // A tab with EnvId 0 or less accepts a claim whatever environment is picked. An
            // environment tab accepts one only when the picker shows that same environment.
            if (itemsData.EnvId > 0 && itemsData.EnvId != SelectedEnv.Id)
                return false;

            // A claim Id may appear once per tab, but can still appear in other tabs.
            return itemsData.All(x => x.ClaimId != SelectedClaim.Id);
        }

        public ICommand ViewFlatListCommand
        {
            get
            {
                return _viewFlatListCommand;
            }
        }

        private void ViewFlatListCommandExecute(object obj)
        {
            // Flattens every tab, including the environment-0 one, into a single list.
            var model = ItemsData.SelectMany(x => x).ToList();
            var user = SelectedUser;

            UIService.ShowFlatList(user, model);
        }

        private bool ViewFlatListCommandCanExecute(object obj)
        {
            return (SelectedUser != null && ItemsData != null && ItemsData.Any() && ItemsData.SelectMany(x => x).Any());
        }

        public ICommand SaveCommand
        {
            get
            {
                return _saveCommand;
            }
        }

        private void SaveCommandExecute(object obj)
        {
            // Sends all claims from every tab, flattened, with the timestamp from the last load.
            // Afterwards a forced Refresh reselects the same user, which reloads the tabs and
            // clears their change flags.
            var model = new AuthUserClaimsEnvsModel
            {
                UserId = SelectedUser.Id,
                TimeStamp = _timeStamp,

                Claims = ItemsData.SelectMany(x => x).ToList()
            };

            UIService.Async(() =>
                {
                    var result = _repository.Set(model.ToDTO());
                    Console.WriteLine($"SaveCommandExecute: Result '{result}'");
                    return null;
                },
                (o) =>
                {
                    // Runs whatever the repository returned, which was only logged.
                    Refresh(true, model.UserId);
                }, null);
        }

        /// <summary>
        /// True when any tab's collection changed or any claim is new or edited, and false
        /// throughout Refresh's apply phase.
        /// </summary>
        public bool CanSave
        {
            get
            {
                return !_forceNotEdited &&
                    (ItemsData != null &&
                     (ItemsData.Any(x => x.IsCollectionChanged) ||
                      ItemsData.SelectMany(i => i).Any(i => i.NewItem || i.Changed)));
            }
        }

        private bool SaveCommandCanExecute(object obj)
        {
            return CanSave;
        }

        public ICommand RefreshAllItemsCommand
        {
            get
            {
                return _refreshAllItemsCommand;
            }
        }

        /// <summary>
        /// Uses the same pending-edit test as CanSave, without _forceNotEdited. After reloading,
        /// Refresh(true, 0) selects the first user, not the current one.
        /// </summary>
        private void RefreshAllItemsCommandExecute(object o)
        {
            bool doIt = true;
            if (ItemsData != null && (ItemsData.Any(x => x.IsCollectionChanged) ||
                                      ItemsData.SelectMany(i => i).Any(i => i.NewItem || i.Changed)))
                doIt = UIService.ShowQuestion("Le modifiche effettuate e non salvate verranno perse: continuare?");

            if (doIt)
                Refresh(true, 0);
        }
    }
}
