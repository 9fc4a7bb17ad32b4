/*
 * Fills a selector grid with the entities returned by the descriptor provider, under one
 * EntityName column with a localized header. Loading starts in the constructor, with no await, so
 * it finishes before the constructor returns. A loading state is set first and reset after the
 * list is assigned. If any step throws, ResetLoading is skipped and only SetError runs, with the
 * exception text.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using SolraDex.AlyCE.MetaData.DescriptorsProvider;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Tools.Controls.SelectorView;
using SolraDex.AlyCE.Tools.Controls.ViewModels;
using SolraDex.AlyCE.DescriptorsConfigurator.Localizations;
using System.Globalization;
namespace SolraDex.AlyCE.DescriptorsConfigurator.ViewModels
{
    class EntityLoaderSelectorViewModel : SelectorViewModel<EntityDescriptor, List<EntityDescriptor>>
    {
        public EntityLoaderSelectorViewModel()
        {
            LoadEntities();
        }
        async void LoadEntities()
        {
            try
            {
                SetLoading("Caricamento entità");
                Columns = new ObservableCollection<GridColumnSV>();
                Columns.Add(new GridColumnSV("EntityName", Strings.ResourceManager.GetString("EntitySelectorVW_Header", CultureInfo.CurrentCulture)));
                LoadedList = DescriptorProvider.Instance.RetrieveEntityNames().Cast<EntityDescriptor>().ToList();
                ResetLoading();
            }
            catch (Exception ex)
            {
                SetError(ex.ToString());
            }
        }
    }
}
