using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Windows;
using SolraDex.AlyCE.DescriptorsConfigurator.Localizations;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.MetaData.DescriptorsProvider;
using SolraDex.AlyCE.Tools.Controls;
using SolraDex.AlyCE.Tools.Controls.SelectorView;
using SolraDex.AlyCE.Tools.Controls.ViewModels;


namespace SolraDex.AlyCE.DescriptorsConfigurator.ViewModels.Environment
{
    /// <summary>
    /// Rappresenta la viewmodel che gestisce la user request per la lista Anagrafiche RangeItem
    /// </summary>
    public class RangeItemSelectorViewModel : SelectorViewModel<string, List<string>>
    {
        #region Constructors

        /// <summary>
        /// Inizializza la viewmodel per la user request di anagrafiche RangeItem
        /// </summary>
        public RangeItemSelectorViewModel()
        {
            LoadRangeItems();
        }
        #endregion

        #region Private Methods

        /// <summary>
        /// Funzione che carica la lista delle anagrafiche RangeItem
        /// </summary>
        private async void LoadRangeItems()
        {
            try
            {
                Columns = new ObservableCollection<GridColumnSV>();
                // A single column showing each range value collection name.
                Columns.Add(new GridColumnSV("", Strings.MnVW_RangeItemName_Header));
                SetLoading(Localizations.Strings.ViewModel_Loading_Msg);

                // Copied into a new list, so later changes to the provider's collection do not
                // affect the loaded list.
                LoadedList = new List<string>(DescriptorProvider.Instance.GetRangeValueCollectionList());
                ResetLoading();
            }
            catch (Exception ex)
            {
                // On failure the full exception text is shown as the error and loading is still
                // cleared, leaving the list unloaded.
                SetError(ex.ToString());
                ResetLoading();
            }
        }
        #endregion
    }
}
