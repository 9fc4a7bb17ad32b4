/*
 * View model for a user list. Users are loaded from a repository through UIService.Async, and the
 * UI can add, remove, save one, save all or reload them. Each Async call runs a first delegate
 * that talks to the repository. Its result is handed to a second delegate, which is where
 * ItemsData is changed. New rows exist only in memory until saved, and removing a stored user
 * waits for the repository's result before the list is touched. Refresh(false) loads only once,
 * while Refresh(true) reloads and replaces the whole collection.
 */
using SolnoVio.Configuration.Models;
using SolnoVio.Configuration.Repositories;
using SolnoVio.Configuration.Repositories.DTOs;
using SolnoVio.Configuration.ViewModels.Base;
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using System.Windows.Input;


namespace SolnoVio.Configuration.ViewModels
{
  public class UsersConfigurationViewModel : BaseViewModel
  {
    readonly IUsersRepository _repository;
    ObservableCollection<AuthUserModel> _itemsData;
    AuthUserModel _selectedItem;

    readonly DelegateCommand _addItemCommand;
    readonly DelegateCommand _removeItemCommand;
    readonly DelegateCommand _saveItemCommand;
    readonly DelegateCommand _saveAllItemsCommand;
    readonly DelegateCommand _refreshAllItemsCommand;


    public UsersConfigurationViewModel(IUIService uiService)
      : base(uiService)
    {
      // The repository is constructed here rather than passed in, so every instance works against
      // a UsersRepository.
      this._repository = new UsersRepository();

      this._addItemCommand = new DelegateCommand(AddItemCommandExecute, AddItemCommandCanExecute);
      this._removeItemCommand = new DelegateCommand(RemoveItemCommandExecute, RemoveItemCommandCanExecute);
      this._saveItemCommand = new DelegateCommand(SaveItemCommandExecute,  SaveItemCommandCanExecute);
      this._saveAllItemsCommand = new DelegateCommand(SaveAllItemsCommandExecute, SaveAllItemsCommandCanExecute);
      this._refreshAllItemsCommand = new DelegateCommand(RefreshAllItemsCommandExecute);
    }


    /// <summary>
    /// With force false it loads only when nothing is loaded yet; force true reloads even when data
    /// exists, discarding any unsaved rows in the current collection.
    /// </summary>
    public void Refresh(bool force)
    {
      if (this.ItemsData != null && force == false)
        return; 

      this.UIService.Async(
        () =>
        {
          return this._repository.List();
        },
        (result) =>
        {
          // The result is cast to IList<IAuthUserDTO>, so List must return that shape. A new
          // collection replaces ItemsData rather than refilling it, and SelectedItem is not reset.
          var coll = new ObservableCollection<AuthUserModel>(
            ((IList<IAuthUserDTO>)result)
              .Select((dto) => new AuthUserModel(dto)));
          this.ItemsData = coll;
        },
        TryHandleAuthCredentials
      );
    }


    public ObservableCollection<AuthUserModel> ItemsData
    {
      get { return this._itemsData; }
      set
      {
        this._itemsData = value;
        OnPropertyChanged(nameof(ItemsData));
      }
    }

    public AuthUserModel SelectedItem
    {
      get { return this._selectedItem; }
      set
      {
        this._selectedItem = value;
        OnPropertyChanged(nameof(SelectedItem));
      }
    }


    #region COMMANDS

    #region AddItemCommand

    public ICommand AddItemCommand
    {
      get { return this._addItemCommand; }
    }

    private void AddItemCommandExecute(object obj)
    {
      var newItem = new AuthUserModel();
      // Relies on ItemsData being loaded, which AddItemCommandCanExecute checks; the new unsaved
      // model is selected so it can be edited and then saved.
      ItemsData.Add(newItem);
      this.SelectedItem = newItem;
    }

    private bool AddItemCommandCanExecute(object obj)
    {
      return this.ItemsData != null;
    }

    #endregion

    #region RemoveItemCommand

    public ICommand RemoveItemCommand
    {
      get { return this._removeItemCommand; }
    }

    private void RemoveItemCommandExecute(object obj)
    {
      var item = SelectedItem;
      if (item == null)
        return;

      // Shared continuation. For stored items, o is the result of the repository's Del call; for
      // unsaved items it is true. On success the row is dropped and the last remaining row is
      // selected, or null when the list is empty.
      Action<object> then = (o) => 
      {
        if (((bool)o))
        {
          ItemsData.Remove(item);
          SelectedItem = ItemsData.LastOrDefault();
        }
        else
          this.UIService.ShowError($"Eliminazione dell'oggetto '{item}' fallita");
      };

      // Only items already stored need a repository delete by Id.
      if (!item.NewItem)
      {
        this.UIService.Async(() => this._repository.Del(item.Id), then);
      }
      else // Se è un nuovo elemento (NON è ancora memorizzato su DB) lo elimina direttamente dalla collezione
      {
        then(true);
      }
    }

    private bool RemoveItemCommandCanExecute(object obj)
    {
      return this.SelectedItem != null;
    }

    #endregion

    #region SaveItemCommand

    public ICommand SaveItemCommand
    {
      get { return this._saveItemCommand; }
    }

    private void SaveItemCommandExecute(object obj)
    {
      var item = SelectedItem;
      if (item == null)
        return;

      this.UIService.Async(
        () =>
        {
          // The saved row is read back by the Id that Set returns, so the list shows the stored
          // state.
          var dto = item.ToDTO();
          var id = _repository.Set(dto);
          return _repository.Get(id);
        },
        (o) =>
        {
          var newItem = new AuthUserModel((IAuthUserDTO)o);
          // The original item must still be in ItemsData when the result arrives; it is replaced
          // in place by a fresh model.
          var index = ItemsData.IndexOf(item);
          ItemsData[index] = newItem;
        }
      );
    }

    private bool SaveItemCommandCanExecute(object obj)
    {
      // Only Changed is checked here, while save-all also counts NewItem, so a new row that is not
      // Changed can be saved only through save-all.
      return (this.SelectedItem != null) && (this.SelectedItem.Changed == true);
    }

    #endregion

    #region SaveAllItemsCommand

    public ICommand SaveAllItemsCommand
    {
      get { return this._saveAllItemsCommand; }
    }

    private void SaveAllItemsCommandExecute(object obj)
    {
      if (ItemsData == null)
        return;

      // Where is deferred, so the filter runs when the Async delegate enumerates it and reads
      // ItemsData at that moment.
      var changedItems = this.ItemsData.Where(i => i.NewItem || i.Changed);

      this.UIService.Async(
        () =>
        {
          // Each item is sent with its own Set call; the returned ids are only written to the
          // console, because the list is rebuilt from the repository afterwards.
          foreach (var item in changedItems)
          {
            var dto = item.ToDTO();
            var id = _repository.Set(dto);
            Console.WriteLine("SaveAllItemsCommandExecute: Id '{0}' set", id);
          }
          // The continuation ignores this null and reloads everything with Refresh(true).
          return null;
        },
        (o) =>
        {
          this.Refresh(true);
        }
      );
    }
    
    private bool SaveAllItemsCommandCanExecute(object obj)
    {
      // Enabled when the list is loaded and at least one row is new or changed.
      return (ItemsData == null) ? false : ItemsData.Any(i => (i.NewItem || i.Changed));
    }

    #endregion

    #region RefreshAllItemsCommand

    public ICommand RefreshAllItemsCommand
    {
      get { return this._refreshAllItemsCommand; }
    }

    private void RefreshAllItemsCommandExecute(object obj)
    {
      // The reload goes ahead by default and asks for confirmation only when unsaved new or
      // changed rows would be lost; declining leaves the list as it is.
      bool options = true;
      if (ItemsData != null)
      {
        if (ItemsData.Any(i => (i.NewItem || i.Changed)))
        {
          options = this.UIService.ShowQuestion("Le modifiche effettuate e non salvate verranno perse: continuare?");
        }
      }

      if (options == true)
        this.Refresh(true);
    }

    #endregion

    #endregion
  }
}
