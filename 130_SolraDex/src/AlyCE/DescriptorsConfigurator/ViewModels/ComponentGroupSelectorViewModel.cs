/*
 * Supplies a selector with component group names. The constructor sets up a single grid column
 * with a localized header, then fills LoadedList from the shared DescriptorProvider instance. If
 * any exception is thrown during this setup, it is passed to SetError as text and does not
 * propagate out of the constructor.
 */
using System;
using System.Collections.ObjectModel;
using SolraDex.AlyCE.DescriptorsConfigurator.Localizations;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.MetaData.DescriptorsProvider;
using SolraDex.AlyCE.Tools.Controls.Layouts;
using SolraDex.AlyCE.Tools.Controls.Selectors;
using SolraDex.AlyCE.Tools.Controls.SelectorView;
using SolraDex.AlyCE.Tools.Controls.ViewModels;
using System.Collections.Generic;
using System.Linq;

namespace SolraDex.AlyCE.DescriptorsConfigurator.ViewModels
{
    public class ComponentGroupSelectorViewModel : SelectorViewModel<string, List<string>>
    {
        public ComponentGroupSelectorViewModel()
        {
            LoadComponentGroups();
        }
        #region private methods
        private async void LoadComponentGroups()
        {
            try
            {
                Columns = new ObservableCollection<GridColumnSV>();
                Columns.Add(new GridColumnSV("", Strings.MnVW_CompGroupName_Header));
                // Converts the provider's component list into a List<string>, which is the
                // selector's loaded-list type.
                LoadedList = DescriptorProvider.Instance.GetComponentList().ToList();
            }
            catch (Exception ex)
            {
                SetError(ex.ToString());
            }
        }
        #endregion
    }
}
