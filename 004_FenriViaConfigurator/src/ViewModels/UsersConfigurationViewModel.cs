/*
 * Drives the user list screen. It loads users from a repository through UIService.Async, wraps
 * each DTO in an AuthUserModel, and exposes commands to add, remove, save one row, save all rows
 * and reload. Async receives a work function, a callback that gets the work's result, and a third
 * argument, which is TryHandleAuthCredentials when loading and null elsewhere. Added rows exist
 * only in ItemsData until saved. Saving one row swaps in the stored copy, while saving all rows
 * reloads the whole list.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Input;
using FenriVia.Configurator.Models;
using FenriVia.Configurator.Repositories;
using FenriVia.Configurator.Repositories.DTOs;
using FenriVia.Configurator.ViewModels.Base;
using Newtonsoft.Json;

namespace FenriVia.Configurator.ViewModels
{
    public class UsersConfigurationViewModel : BaseViewModel
    {
        #region Fields
        private readonly IUsersRepository _repository;

        private System.Collections.ObjectModel.ObservableCollection<AuthUserModel> _itemsData;

        private AuthUserModel _selectedItem;

        private readonly DelegateCommand _addItemCommand;
        private readonly DelegateCommand _removeItemCommand;
        private readonly DelegateCommand _saveItemCommand;
        private readonly DelegateCommand _saveAllItemsCommand;
        private readonly DelegateCommand _refreshAllItemsCommand;
        #endregion //Fields

        public UsersConfigurationViewModel(IUIService uiService)
            : base(uiService)
        {
            _repository = new UsersRepository();

            _addItemCommand = new DelegateCommand(AddItemCommandExecute, AddItemCommandCanExecute);
            _removeItemCommand = new DelegateCommand(RemoveItemCommandExecute, RemoveItemCommandCanExecute);
            _saveItemCommand = new DelegateCommand(SaveItemCommandExecute, SaveItemCommandCanExecute);
            _saveAllItemsCommand = new DelegateCommand(SaveAllItemsCommandExecute, SaveAllItemsCommandCanExecute);
            _refreshAllItemsCommand = new DelegateCommand(RefreshAllItemsCommandExecute);
        }

        /// <summary>
        /// With force false, a list that is already loaded is kept. With force true, the list is
        /// always replaced by a new collection, dropping unsaved rows, and SelectedItem is not
        /// reset.
        /// </summary>
        public void Refresh(bool force)
        {
            if (ItemsData != null && !force)
                return;

            UIService.Async(
                () =>
                {
                    return _repository.List();
                },
                result =>
                {
                    // Async hands the result over as object, so it is cast back to the
                    // repository's list type.
                    var list = (IList<IAuthUserDTO>)result;
                    var items = list.Select(dto => new AuthUserModel(dto));
                    var coll = new System.Collections.ObjectModel.ObservableCollection<AuthUserModel>(items);
                    ItemsData = coll;
                },
                TryHandleAuthCredentials
                );
        }




        #region DataProperties
        public System.Collections.ObjectModel.ObservableCollection<AuthUserModel> ItemsData
        {
            get { return _itemsData; }
            set
            {
                _itemsData = value;
                OnPropertyChanged("ItemsData");
            }
        }

        public AuthUserModel SelectedItem
        {
            get { return _selectedItem; }
            set
            {
                _selectedItem = value;
                OnPropertyChanged("SelectedItem");
            }
        }

        #endregion //DataProperties

        #region Commands
        #region Add item
        public ICommand AddItemCommand
        {
            get { return _addItemCommand; }
        }
        /// <summary>
        /// Enabled only once ItemsData is loaded. The new row is selected so that Remove and Save
        /// act on it.
        /// </summary>
        void AddItemCommandExecute(object obj)
        {
            var newItem = new AuthUserModel();

            ItemsData.Add(newItem);
            SelectedItem = newItem;
        }
        bool AddItemCommandCanExecute(object obj)
        {
            return ItemsData != null;
        }
        #endregion //Add item

        #region Remove item
        public ICommand RemoveItemCommand
        {
            get { return _removeItemCommand; }
        }
        void RemoveItemCommandExecute(object obj)
        {
            var item = this.SelectedItem;
            if (item == null)
                return;

            // The callback is shared by both paths and receives the repository's delete result as
            // a boxed bool.
            var onDeleted = new Action<object>(o =>
            {
                var removed = (bool)o;
                if (removed)
                {

                    ItemsData.Remove(item);
                    // The last remaining row is selected, or null when the list is now empty.
                    SelectedItem = ItemsData.LastOrDefault();
                }
                else
                {
                    string msg = string.Format("Eliminazione dell'oggetto '{0}' fallita", item);
                    UIService.ShowError(msg);
                }
            });

            // A row that was never stored is removed locally without calling the repository.
            if (!item.NewItem)
            {
                UIService.Async(
                    () =>
                    {
                        return _repository.Del(item.Id);
                    },
                    onDeleted,
                    null
                    );
            }
            else
                onDeleted(true);
        }
        bool RemoveItemCommandCanExecute(object obj)
        {
            return SelectedItem != null;
        }
        #endregion //Remove item

        #region Save item
        public ICommand SaveItemCommand
        {
            get { return _saveItemCommand; }
        }
        void SaveItemCommandExecute(object obj)
        {
            var item = this.SelectedItem;
            if (item == null)
                return;

            // The work saves the row and then re-reads it by the returned id. The callback puts
            // the stored copy at the same index the edited row had.
            UIService.Async(
                () =>
                {
                    var updateDTO = item.ToDTO();
                    var idSaved = _repository.Set(updateDTO);
                    return _repository.Get(idSaved);
                },
                o =>
                {
                    var dto = (IAuthUserDTO)o;
                    var model = new AuthUserModel(dto);

                    var idx = ItemsData.IndexOf(item);
                    ItemsData[idx] = model;
                },
                null
                );
        }
        bool SaveItemCommandCanExecute(object obj)
        {
            return SelectedItem != null && SelectedItem.Changed;
        }
        #endregion //Save item

        #region Save all items
        public ICommand SaveAllItemsCommand
        {
            get { return _saveAllItemsCommand; }
        }
        void SaveAllItemsCommandExecute(object obj)
        {
            if (ItemsData == null)
                return;

            // The query is deferred, so rows are picked when the loop runs inside the work
            // function, not at this point.
            var data = ItemsData.Where(i => i.NewItem || i.Changed);

            // After every save the callback forces a reload, so the list is rebuilt from the
            // repository.
            UIService.Async(
                () =>
                {
                    foreach (var item in data)
                    {
                        var updateDTO = item.ToDTO();
                        var idSaved = this._repository.Set(updateDTO);
                        Console.WriteLine("SaveAllItemsCommandExecute: Id '{0}' set", idSaved);
                    }
                    return null;
                },
                o => this.Refresh(true),
                null
                );
        }
        bool SaveAllItemsCommandCanExecute(object obj)
        {
            // Enabled only when the list is loaded and at least one row is new or changed.
            return ItemsData != null
                && ItemsData.Any(i => i.NewItem || i.Changed);
        }
        #endregion //Save all items

        #region Refresh all items
        public ICommand RefreshAllItemsCommand
        {
            get { return _refreshAllItemsCommand; }
        }
        void RefreshAllItemsCommandExecute(object obj)
        {
            var confirmed = true;
            // Confirmation is asked only when unsaved rows exist. Declining leaves the list
            // untouched.
            if (this.ItemsData != null && ItemsData.Any(i => i.NewItem || i.Changed))
                confirmed = UIService.ShowQuestion("Le modifiche effettuate e non salvate verranno perse: continuare?");

            if (confirmed)
                Refresh(true);
        }
        #endregion //Refresh all items
        #endregion //Commands
    }
}
