/*
 * Loads authorization claims from a claims repository into an observable list of AuthClaimModel
 * for binding, lets the user add blank items, and saves the new or changed ones. Refresh keeps an
 * already loaded list unless forced, and replaces the whole collection rather than editing it.
 * Saving writes each pending item through the repository and then forces a reload. The refresh
 * command asks before discarding pending edits. The add and save commands test ItemsData for null,
 * so they stay unavailable until a first Refresh has filled the list.
 */
using SolnoVio.Configuration.Models;
using SolnoVio.Configuration.Repositories;
using SolnoVio.Configuration.Repositories.DTOs;
using SolnoVio.Configuration.ViewModels.Base;
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using System.Windows.Input;

namespace SolnoVio.Configuration.ViewModels
{
    public class ClaimsConfigurationViewModel : BaseViewModel
    {
        #region ClaimsViewModel

        /// <summary>
        /// Created in the constructor rather than passed in; Refresh and the save command both use
        /// it.
        /// </summary>
        private readonly IClaimsRepository _repository;

        public ClaimsConfigurationViewModel(IUIService uiService)
            : base(uiService)
        {
            _repository = new ClaimsRepository();

            _addItemCommand = new DelegateCommand(this.AddItemCommandExecute, this.AddItemCommandCanExecute);
            _saveAllItemsCommand = new DelegateCommand(this.SaveAllItemsCommandExecute, this.SaveAllItemsCommandCanExecute);
            // No can-execute predicate is given for refresh; the check for unsaved edits is done
            // inside its execute method instead.
            _refreshAllItemsCommand = new DelegateCommand(this.RefreshAllItemsCommandExecute);
        }

        /// <summary>
        /// Aggiornamento modello vista
        /// </summary>
        public void Refresh(bool force)
        {
            // With force false an already loaded list is kept as it is; force true always reloads
            // and drops any unsaved edits.
            if (this.ItemsData != null && !force)
                return;
            // The listing call and the result handler are handed to UIService.Async, and failures
            // go to TryHandleAuthCredentials.
            this.UIService.Async(() => _repository.List(), (result) =>
            {
                // The result is cast to IList<IAuthClaimDTO> and each DTO is wrapped in a new
                // model; SelectedItem is not reset, so it can still point to a model from the old
                // list.
                var itemsData = new ObservableCollection<AuthClaimModel>(((IList<IAuthClaimDTO>)result).Select((dto) => new AuthClaimModel(dto)));
                this.ItemsData = itemsData;
            }, (context) => this.TryHandleAuthCredentials(context)
            );
        }


        private ObservableCollection<AuthClaimModel> _itemsData;

        /// <summary>
        /// Elenco degli elementi
        /// </summary>
        public ObservableCollection<AuthClaimModel> ItemsData
        {
            get { return _itemsData; }
            set
            {
                _itemsData = value;
                this.OnPropertyChanged("ItemsData");
            }
        }

        private AuthClaimModel _selectedItem;

        /// <summary>
        /// Elemento selezionato
        /// </summary>
        public AuthClaimModel SelectedItem
        {
            get { return _selectedItem; }
            set
            {
                _selectedItem = value;
                this.OnPropertyChanged("SelectedItem");
            }
        }

        #endregion

        #region AddItemCommand

        private readonly DelegateCommand _addItemCommand;
        public ICommand AddItemCommand
        {
            get { return _addItemCommand; }
        }

        private void AddItemCommandExecute(object obj)
        {
            AuthClaimModel newItem = new AuthClaimModel();
            // Relies on ItemsData being loaded; AddItemCommandCanExecute blocks the command until
            // it is.
            this.ItemsData.Add(newItem);
            this.SelectedItem = newItem;
        }

        private bool AddItemCommandCanExecute(object obj)
        {
            return (this.ItemsData != null);
        }

        #endregion
        #region SaveAllItemsCommand

        private readonly DelegateCommand _saveAllItemsCommand;
        public ICommand SaveAllItemsCommand
        {
            get { return _saveAllItemsCommand; }
        }

        private void SaveAllItemsCommandExecute(object obj)
        {
            if (this.ItemsData == null)
                return;
            // Where is deferred, so the filter runs only when the loop inside the async function
            // enumerates it, against the collection at that moment.
            IEnumerable<AuthClaimModel> data = ItemsData.Where(i => i.NewItem || i.Changed);
            this.UIService.Async(() =>
            {
                foreach (var item in data)
                {
                    var dtoAddItem = item.ToDTO();
                    // The int returned by Set is only logged as the item's id.
                    int resultSet = _repository.Set(dtoAddItem);
                    Console.WriteLine("SaveAllItemsCommandExecute: Id '{0}' set", resultSet);
                }
                return null;
            }, (result) => this.Refresh(true), null);
        }

        private bool SaveAllItemsCommandCanExecute(object obj)
        {
            return ((this.ItemsData != null) && this.ItemsData.Any(i => i.NewItem || i.Changed));
        }

        #endregion
        #region RefreshAllItemsCommand

        private readonly DelegateCommand _refreshAllItemsCommand;
        public ICommand RefreshAllItemsCommand
        {
            get { return _refreshAllItemsCommand; }
        }

        private void RefreshAllItemsCommandExecute(object obj)
        {
            bool canContinue = true;
            if (this.ItemsData != null)
            {
                // The question is asked only when some item is new or changed; with no data or no
                // pending edits the refresh goes ahead directly.
                if (this.ItemsData.Any(i => i.NewItem || i.Changed))
                    canContinue = this.UIService.ShowQuestion("Le modifiche effettuate e non salvate verranno perse: continuare?");
            }
            if (canContinue)
                this.Refresh(true);
        }

        #endregion
    }
}
