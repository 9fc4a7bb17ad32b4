/*
 * Fills a selector grid with every deserialization level known to the descriptor provider, under
 * two columns bound to EntityName and DeserializationName with localized headers. Loading starts
 * in the constructor. The method has no await, so it runs to completion before the constructor
 * returns. Any exception, including an InvalidCastException from an element that is not a
 * DeserializationLevelDescriptor, is reported through SetError as its full text.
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
    class DLRecordSelectorViewModel : SelectorViewModel<DeserializationLevelDescriptor, List<DeserializationLevelDescriptor>>
    {
        public DLRecordSelectorViewModel()
        {
            LoadRecords();
        }
        async void LoadRecords()
        {
            try
            {
                Columns = new ObservableCollection<GridColumnSV>();
                Columns.Add(new GridColumnSV("EntityName", Strings.ResourceManager.GetString("DLSelectorVW_EntityHeader", CultureInfo.CurrentCulture)));
                Columns.Add(new GridColumnSV("DeserializationName", Strings.ResourceManager.GetString("DLSelectorVW_DeserializationHeader", CultureInfo.CurrentCulture)));
                LoadedList = DescriptorProvider.Instance.GetAllDeserializationLevels().Cast<DeserializationLevelDescriptor>().ToList();
            }
            catch (Exception ex)
            {
                SetError(ex.ToString());
            }
        }
    }
}
