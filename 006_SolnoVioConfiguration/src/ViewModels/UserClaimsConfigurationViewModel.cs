/*
 * Loads environments, claims and users, then lets the operator edit which claims a selected user
 * holds in each environment, shown as one tab per environment. Refresh fetches the three lists in
 * one background call and resets the selections. Setting SelectedUser fetches that user's claims
 * and groups them by environment into ItemsData, where environment id 0 is an all-environments
 * group that is always kept first. SelectedEnv and SelectedIndex keep each other in step, and the
 * commands add groups and claims, copy another user's claims, show a flat list, save or reload.
 * The timestamp read at load is sent back on save, and CanSave, derived from the change flags on
 * groups and items, both enables saving and triggers the discard prompt when switching user.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using System.Windows;
using System.Windows.Input;
using System.Windows.Threading;
using SolnoVio.Configuration.Models;
using SolnoVio.Configuration.Repositories;
using SolnoVio.Configuration.Repositories.DTOs;
using SolnoVio.Configuration.ViewModels.Base;
using SolnoVio.Configuration.ViewModels.Support;

namespace SolnoVio.Configuration.ViewModels {
    public class UserClaimsConfigurationViewModel : BaseViewModel {
        /// <summary>
        /// Kept with its specific interface for InitTabs and AddTab, while dialogs, questions and
        /// Async go through the base class UIService.
        /// </summary>
        private readonly IUserClaimsUIService _uiService;

        private readonly IUsersRepository _usersRepository;
        private readonly IEnvsRepository _envsRepository;
        private readonly IClaimsRepository _claimsRepository;
        private readonly IUserClaimsRepository _repository;

        private ObservableCollection<AuthEnvModel> _envsData;
        private AuthEnvModel _selectedEnv;
        private int _selectedIndex;
        private ObservableCollection<AuthClaimModel> _claimsData;
        private AuthClaimModel _selectedClaim;

        private ObservableCollection<AuthUserModel> _usersData;
        /// <summary>
        /// Read from the user's claim set when it loads and sent back unchanged in the save model.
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
        /// Raised while Refresh resets the selections so CanSave reports false and the SelectedUser
        /// setter does not ask about unsaved changes during a reload.
        /// </summary>
        private bool _forceNotEdited;
        private readonly DelegateCommand _refreshAllItemsCommand;

        public UserClaimsConfigurationViewModel(IUserClaimsUIService uiService)
            : base(uiService) {
            _uiService = uiService;

            _usersRepository = new UsersRepository();
            _envsRepository = new EnvsRepository();
            _claimsRepository = new ClaimsRepository();
            _repository = new UserClaimsRepository();

            _userCopyCommand = new DelegateCommand(UserCopyCommandExecute, UserCopyCommandCanExecute);
            _addNewEnvCommand = new DelegateCommand(AddNewEnvCommandExecute, AddNewEnvCommandCanExecute);
            _addNewClaimCommand = new DelegateCommand(AddNewClaimCommandExecute, AddNewClaimCommandCanExecute);
            _viewFlatListCommand = new DelegateCommand(ViewFlatListCommandExecute, ViewFlatListCommandCanExecute);

            _saveCommand = new DelegateCommand(SaveCommandExecute, SaveCommandCanExecute);

            _refreshAllItemsCommand = new DelegateCommand(RefreshAllItemsCommandExecute);
        }

        /// <summary>
        /// With force false and users already loaded this returns at once, so repeated calls load
        /// only once. userId chooses the user to reselect afterwards; 0 selects the first, and any
        /// other id must exist or Single throws.
        /// </summary>
        public void Refresh(bool force, int userId = 0) {
            if (UsersData != null && !force)
                return;

            // The callback reads the array by position, so the order env, claim, user here must
            // match indices 0, 1 and 2 below.
            UIService.Async(() => {
                var envList = _envsRepository.List(false);
                var claimList = _claimsRepository.List();
                var userList = _usersRepository.List();
                return new object[] { envList, claimList, userList };
            }, result => {
                _forceNotEdited = true;
                object[] values = (object[])result;
                var envs = new ObservableCollection<AuthEnvModel>(((IList<IAuthEnvDTO>)values[0]).Select(dto => new AuthEnvModel(dto)));
                EnvsData = envs;
                // At this point ItemsData still holds the previous user's groups, so the tab
                // lookup in the SelectedEnv setter runs against them.
                SelectedEnv = envs.FirstOrDefault();

                var claims = new ObservableCollection<AuthClaimModel>(((IList<IAuthClaimDTO>)values[1]).Select(dto => new AuthClaimModel(dto)));
                ClaimsData = claims;
                SelectedClaim = claims.FirstOrDefault();

                var users = new ObservableCollection<AuthUserModel>(((IList<IAuthUserDTO>)values[2]).Select(dto => new AuthUserModel(dto)));
                UsersData = users;
                if( userId == 0 ) {
                    SelectedUser = users.FirstOrDefault();
                }
                else {
                    SelectedUser = users.Single(x => x.Id == userId);
                }

                // Cleared only after SelectedUser is set. That user's claims arrive in a later
                // callback, when the flag is already false.
                _forceNotEdited = false;
            }, TryHandleAuthCredentials);
        }

        public ObservableCollection<AuthEnvModel> EnvsData {
            get { return _envsData; }
            set {
                _envsData = value;
                OnPropertyChanged("EnvsData");
            }
        }

        public AuthEnvModel SelectedEnv {
            get { return _selectedEnv; }
            set {
                // This guard ends the mutual updates: SelectedEnv sets SelectedIndex, which sets
                // SelectedEnv back to the same object and stops here.
                if( Equals(_selectedEnv, value) )
                    return;
                _selectedEnv = value;
                OnPropertyChanged("SelectedEnv");
                OnPropertyChanged("IsEnvironmentAdded");

                if( ItemsData == null )
                    return;
                // Finds the tab for the chosen environment. If that environment has no group, the
                // current tab stays selected. AddNewEnvCommand allows one group per environment,
                // which SingleOrDefault relies on.
                var cm = ItemsData.SingleOrDefault(i => i.EnvId == _selectedEnv.Id);
                if( cm == null )
                    return;
                var index = ItemsData.IndexOf(cm);
                SelectedIndex = index;
            }
        }

        public int SelectedIndex {
            get { return _selectedIndex; }
            set {
                if( Equals(_selectedIndex, value) )
                    return;
                _selectedIndex = value;
                OnPropertyChanged("SelectedIndex");

                // The index is a position in ItemsData. The EnvId 0 group returns early, so
                // choosing that tab keeps whatever environment was selected before.
                var env = ItemsData[_selectedIndex];
                int selectedEnvId = env.EnvId;
                if( env.EnvId == 0 )
                    return;
                SelectedEnv = EnvsData.SingleOrDefault(x => x.Id == selectedEnvId);
            }
        }

        public ObservableCollection<AuthClaimModel> ClaimsData {
            get { return _claimsData; }
            set {
                _claimsData = value;
                OnPropertyChanged("ClaimsData");
            }
        }

        public AuthClaimModel SelectedClaim {
            get { return _selectedClaim; }
            set {
                if( Equals(_selectedClaim, value) )
                    return;
                _selectedClaim = value;
                OnPropertyChanged("SelectedClaim");
            }
        }

        public ObservableCollection<AuthUserModel> UsersData {
            get { return _usersData; }
            set {
                _usersData = value;
                OnPropertyChanged("UsersData");
            }
        }

        public bool IsEnvironmentAdded {
            get {
                // Example: groups for EnvId 0 and 3 with SelectedEnv 5 give false; with
                // SelectedEnv 3, or with only the 0 group, it is true. AddNewClaimCommand is
                // enabled only when this is true.
                if( SelectedEnv == null || ItemsData == null )
                    return false;
                int envId = SelectedEnv.Id;
                return ItemsData.All(x => x.EnvId == 0) || ItemsData.Any(x => x.EnvId == envId);
            }
        }

        public AuthUserModel SelectedUser {
            get {
                return _selectedUser;
            }
            set {
                // Compared by reference, so an equal but distinct model still counts as a change
                // of user.
                if( ReferenceEquals(_selectedUser, value) )
                    return;

                AuthUserModel origValue = _selectedUser;
                _selectedUser = value;
                // CanSave looks at ItemsData, which at this point still belongs to the previous
                // user, so the prompt covers that user's edits.
                if( CanSave ) {
                    if( !UIService.ShowQuestion("Le modifiche effettuate e non salvate verranno perse: continuare?") ) {
                        // The revert is queued at ContextIdle so the UI's current selection update
                        // finishes first. The raised change then moves the control back to the
                        // previous user.
                        Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                            _selectedUser = origValue;
                            OnPropertyChanged("SelectedUser");
                        }), DispatcherPriority.ContextIdle, null);
                        return;
                    }
                }

                OnPropertyChanged("SelectedUser");
                    
                // A null selection leaves the previous ItemsData in place.
                if( _selectedUser == null )
                    return;

                // Captured so that a response arriving after the user has changed again is dropped
                // by the reference check in the callback.
                AuthUserModel loadUser = _selectedUser;
                UIService.Async(() => {
                    int userId = loadUser.Id;
                    return _repository.Get(userId);
                }, result => {
                    if( !ReferenceEquals(loadUser, _selectedUser) )
                        return;
                    IAuthUserClaimsEnvsDTO dto = (IAuthUserClaimsEnvsDTO)result;

                    _timeStamp = dto.timestamp;

                    // Null claims count as empty. The claims are grouped by EnvId, and each key is
                    // matched to an entry in EnvsData. Key 0 with no entry becomes AllEnvModel,
                    // and other unmatched keys are dropped. Example: claims on envs 0, 2, 2 and 7,
                    // where 7 is not in EnvsData, give groups 0 (one claim) and 2 (two claims), in
                    // that order.
                    IList<UserClaimsModelForEnv> items = (dto.claims ?? new List<AuthClaimsEnvsDTO>())
                        .Select(x => new AuthClaimsEnvsModel(x))
                        .GroupBy(i => i.EnvId)
                        .ToList()
                        .Select(g => {
                            // caso che non deve capitare: l'ambiente che non esiste
                            // dovrebbe essere sempre legato ad un utente e solo uno
                            var env = EnvsData.SingleOrDefault(i => i.Id == g.Key);
                            if( env == null && g.Key == 0 )
                                env = UserClaimsModelForEnv.AllEnvModel;
                            return new { env, items = g.ToList() };
                        })
                        .Where(o => o.env != null)
                        .Select(o => new UserClaimsModelForEnv(o.env, o.items))
                        .OrderBy(o => o.EnvId)
                        .ToList();

                    // caso che capita: ci sono claim associate ad utenti senza violare il dominio foreign key
                    // se non c'e' un record la coppia eId=0/cId=0 allora la aggiungo come se fosse l'insieme vuoto
                    if( !items.Any(x => x.EnvId == 0) ) {
                        // Index 0 is where a 0 group would sort among non-negative ids, so the
                        // all-environments tab stays first.
                        items.Insert(0, new UserClaimsModelForEnv(UserClaimsModelForEnv.AllEnvModel, new List<AuthClaimsEnvsModel>()));
                    }

                    ItemsData = new ObservableCollection<UserClaimsModelForEnv>(items);
                }, null);
            }
        }

        public ObservableCollection<UserClaimsModelForEnv> ItemsData {
            get { return _itemsData; }
            set {
                _itemsData = value;
                // The tabs are rebuilt before the change is raised. The last step resets the tab
                // to 0, but if SelectedIndex is already 0 its guard returns and SelectedEnv is not
                // re-synced.
                _uiService.InitTabs(_itemsData);
                OnPropertyChanged("ItemsData");
                OnPropertyChanged("IsEnvironmentAdded");
                if( _itemsData == null || _itemsData.Count == 0 )
                    return;
                SelectedIndex = 0;
            }
        }


        public ICommand UserCopyCommand { get { return _userCopyCommand; } }

        /// <summary>
        /// Confirmation is asked only if the current user has at least one claim in any group. The
        /// copy's boolean result is only logged, and the reload runs either way.
        /// </summary>
        void UserCopyCommandExecute(object obj) {
            bool result = true;
            if( ItemsData != null ) {
                var anyClaim = ItemsData.SelectMany(x => x).Any();
                if( anyClaim ) {
                    result = UIService.ShowQuestion("ATTENZIONE: la clonazione di utente comporta la perdita delle attuali Claim associate.\n\nProcedere con l'operazione?");
                }
            }
            if( !result )
                return;

            // Removing from this copy leaves UsersData intact, so the current user cannot be
            // picked as the source.
            ObservableCollection<AuthUserModel> filteredList = new ObservableCollection<AuthUserModel>(UsersData);
            filteredList.Remove(SelectedUser);
            AuthUserModel sourceUser = UIService.InputUserDialog(filteredList);
            if( sourceUser == null )
                return;

            UIService.Async(() => {
                var copied = _usersRepository.Copy(sourceUser.ToDTO(), SelectedUser.ToDTO());
                Console.WriteLine("UserCopyCommandExecute: Result '{0}'", copied);
                return null;

            }, (o) => {
                // Forces a reload that reselects the same user, so the copied claims and a fresh
                // timestamp are shown.
                Refresh(true, SelectedUser.Id);
            });
        }


        bool UserCopyCommandCanExecute(object obj) {
            // Needs at least two users, so there is someone other than the selected user to copy
            // from.
            return UsersData != null && UsersData.Count > 1 && SelectedUser != null;
        }

        public ICommand AddNewEnvCommand { get { return _addNewEnvCommand; } }

        void AddNewEnvCommandExecute(object obj) {
            // The selected environment becomes a new tab. For a positive id it starts with one
            // claim, the entry in ClaimsData with Id 10 valued "true"; Single throws if that claim
            // is not in ClaimsData.
            var env = SelectedEnv;

            IList<AuthClaimsEnvsModel> claims = new List<AuthClaimsEnvsModel>();
            if( env.Id > 0 ) {
                var claimConf = ClaimsData.Single(x => x.Id == 10);
                claims.Add(new AuthClaimsEnvsModel {
                    EnvId = env.Id,
                    EnvDescr= env.Description,
                    ClaimId = claimConf.Id,
                    ClaimDescr = claimConf.Type,
                    ClaimValue = "true"
                });
            }

            var model = new UserClaimsModelForEnv(env, claims);

            ItemsData.Add(model);
            // InitTabs runs only when ItemsData is replaced, so an added group must also be passed
            // to the UI service here.
            _uiService.AddTab(model);

            SelectedIndex = ItemsData.IndexOf(model);
            // The new group matches SelectedEnv, so IsEnvironmentAdded changes from false to true.
            OnPropertyChanged("IsEnvironmentAdded");
        }

        bool AddNewEnvCommandCanExecute(object obj) {
            if( ItemsData == null || SelectedEnv == null )
                return false;
            // Enabled only when no group exists yet for the selected environment, which keeps one
            // group per EnvId.
            return ItemsData.All(i => i.EnvId != SelectedEnv.Id);
        }

        public ICommand AddNewClaimCommand { get { return _addNewClaimCommand; } }

        void AddNewClaimCommandExecute(object obj) {
            // The new claim goes to the visible tab with no ClaimValue set, and it takes its
            // environment from that tab, not from SelectedEnv.
            var model = ItemsData[SelectedIndex];
            var item = new AuthClaimsEnvsModel() {
                EnvId = model.EnvId,
                EnvDescr = model.EnvDesc,
                ClaimId = SelectedClaim.Id,
                ClaimDescr = SelectedClaim.Type
            };
            model.Add(item);
        }

        bool AddNewClaimCommandCanExecute(object obj) {
            if( !IsEnvironmentAdded )
                return false;
            if( ItemsData == null || SelectedClaim == null || SelectedEnv == null )
                return false;

            UserClaimsModelForEnv currentItem = ItemsData[SelectedIndex];
            if( currentItem == null )
                return false;
            // An environment-specific tab accepts claims only while its own environment is
            // selected. The EnvId 0 tab accepts them under any selection.
            if( currentItem.EnvId > 0 && currentItem.EnvId != SelectedEnv.Id )
                return false;

            // Prevents adding the same claim twice to one group.
            return currentItem.All(x => x.ClaimId != SelectedClaim.Id);
        }

        public ICommand ViewFlatListCommand { get { return _viewFlatListCommand; } }

        void ViewFlatListCommandExecute(object obj) {
            // All groups, including the all-environments one, are merged into one list for
            // display.
            IList<AuthClaimsEnvsModel> flatItems = ItemsData.SelectMany(x => x).ToList();
            AuthUserModel user = SelectedUser;
            UIService.ShowFlatList(user, flatItems);
        }

        bool ViewFlatListCommandCanExecute(object obj) {
            // Requires at least one claim across all groups, not just at least one group.
            return SelectedUser != null && ItemsData != null && ItemsData.Any() && ItemsData.SelectMany(x => x).Any();
        }


        public ICommand SaveCommand { get { return _saveCommand; } }

        void SaveCommandExecute(object obj) {
            // Every group is flattened into a single claim list and paired with the timestamp read
            // when the user loaded.
            AuthUserClaimsEnvsModel model = new AuthUserClaimsEnvsModel {
                UserId = SelectedUser.Id,
                TimeStamp = _timeStamp,
                Claims = ItemsData.SelectMany(x => x).ToList()
            };

            UIService.Async(() => {
                bool saved = _repository.Set(model.ToDTO());
                Console.WriteLine("SaveCommandExecute: Result '{0}'", saved);
                return saved;

            }, (o) => {
                // Reloads after a successful save, or after a failed one if the user agrees.
                if( !(o is bool && (bool)o) && !UIService.ShowQuestion("Salvataggio non riuscito. Ricaricando i dati le modifiche effettuate verranno perse: continuare?") )
                    return;
                // Uses the UserId captured in the model, so the reload reselects the user that was
                // saved even if the selection changed meanwhile.
                Refresh(true, model.UserId);
            });
        }


        public bool CanSave {
            get {
                // The change test is true if any group's collection changed or any claim is new or
                // modified. While a reload is in progress it is always false.
                if( !_forceNotEdited )
                    return ItemsData != null && (ItemsData.Any(x => x.IsCollectionChanged) || ItemsData.SelectMany(i => i).Any(i => i.NewItem || i.Changed));
                return false;
            }
        }

        bool SaveCommandCanExecute(object obj) {
            return CanSave;
        }

        public ICommand RefreshAllItemsCommand { get { return _refreshAllItemsCommand; } }

        /// <summary>
        /// Uses the same change test as CanSave without the reload flag. Refreshing with userId 0
        /// selects the first user afterwards, and no second prompt appears because Refresh sets the
        /// flag first.
        /// </summary>
        void RefreshAllItemsCommandExecute(object obj) {
            bool result = true;
            if( ItemsData != null ) {
                if( ItemsData.Any(x => x.IsCollectionChanged) || ItemsData.SelectMany(i => i).Any(i => i.NewItem || i.Changed) ) {
                    result = UIService.ShowQuestion("Le modifiche effettuate e non salvate verranno perse: continuare?");
                }
            }
            if( result )
                Refresh(true, 0);
        }
    }
}
