/*
 * Backs an editor for a list of authorization claims: it loads claim DTOs from a repository, wraps
 * each in an editable model, and lets the user add, save and reload them. Loading and saving both
 * go through UIService.Async, which takes a work delegate, a completion delegate that receives the
 * work's result, and an error handler. Items flagged NewItem or Changed count as unsaved; they
 * gate the save command and trigger a confirmation prompt before a reload discards them.
 */
using FenriVia.Configurator.Models;
using FenriVia.Configurator.Repositories;
using FenriVia.Configurator.Repositories.DTOs;
using FenriVia.Configurator.ViewModels.Base;
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using System.Windows.Input;

namespace FenriVia.Configurator.ViewModels
{
	public class ClaimsConfigurationViewModel : BaseViewModel
	{
		private readonly IClaimsRepository _repository;
		private ObservableCollection<AuthClaimModel> _itemsData;
		private AuthClaimModel _selectedItem;
		private readonly DelegateCommand _addItemCommand;
		private readonly DelegateCommand _saveAllItemsCommand;
		private readonly DelegateCommand _refreshAllItemsCommand;

		public ClaimsConfigurationViewModel(IUIService uiService)
			: base(uiService)
		{
			_repository = new ClaimsRepository();
			_addItemCommand = new DelegateCommand(AddItemCommandExecute, AddItemCommandCanExecute);
			_saveAllItemsCommand = new DelegateCommand(SaveAllItemsCommandExecute, SaveAllItemsCommandCanExecute);
			_refreshAllItemsCommand = new DelegateCommand(RefreshAllItemsCommandExecute);
		}

		/// <summary>
		/// With force false, a list that is already loaded is kept as is, so only the first call
		/// queries the repository.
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
				(result) =>
				{
					// The work delegate returns an untyped object, so the repository's list is
					// cast back here before each DTO is wrapped in a model.
					var itemsDTO = (IList<IAuthClaimDTO>)result;
					var items = itemsDTO.Select(dto => new AuthClaimModel(dto));
					var data = new ObservableCollection<AuthClaimModel>(items);
					ItemsData = data;
				}, 
				TryHandleAuthCredentials);
		}

		public ObservableCollection<AuthClaimModel> ItemsData
		{
			get { return _itemsData; }
			set
			{
				_itemsData = value;
				OnPropertyChanged("ItemsData");
			}
		}

		public AuthClaimModel SelectedItem
		{
			get { return _selectedItem; }
			set
			{
				_selectedItem = value;
				OnPropertyChanged("SelectedItem");
			}			
		}

		public ICommand AddItemCommand
		{ 
			get { return _addItemCommand; }
		}
			
		private void AddItemCommandExecute(object obj)
		{
			var item = new AuthClaimModel();
			ItemsData.Add(item);
			SelectedItem = item;
		}

		/// <summary>
		/// Adding is disabled until the first load has produced a collection to add to.
		/// </summary>
		private bool AddItemCommandCanExecute(object obj)
		{
			return ItemsData != null;
		}

		public ICommand SaveAllItemsCommand
		{
			get { return _saveAllItemsCommand; }
		}

		private void SaveAllItemsCommandExecute(object obj)
		{
			if (ItemsData == null)
				return;
			
			// This query is deferred, so it is evaluated only when the async work enumerates it.
			var data = ItemsData.Where(i => i.NewItem || i.Changed);
			UIService.Async(
				() =>
				{
					foreach (var d in data)
					{
						// Dto out
						var dtoOut = d.ToDTO();

						// Repository
						var idGenerated = _repository.Set(dtoOut);
						Console.WriteLine("SaveAllItemsCommandExecute: Id '{0}' set", idGenerated);
					}

					return null;
				},
				o =>
				{
					// A forced reload after saving replaces every model with a fresh one built
					// from the stored DTOs, including their generated ids.
					Refresh(true);
				},
				null);
		}

		private bool SaveAllItemsCommandCanExecute(object obj)
		{
			return ItemsData != null && ItemsData.Any(i => i.NewItem || i.Changed);
		}

		public ICommand RefreshAllItemsCommand
		{
			get { return _refreshAllItemsCommand; }
		}

		private void RefreshAllItemsCommandExecute(object obj)
		{
			var refreshAllItems = true;
			// The user is asked to confirm only when unsaved items exist; otherwise the reload
			// runs at once.
			if (ItemsData != null && ItemsData.Any(i => i.NewItem || i.Changed))
				refreshAllItems = UIService.ShowQuestion("Le modifiche effettuate e non salvate verranno perse: continuare?");

			if (refreshAllItems)
				Refresh(true);
		}
	}
}
