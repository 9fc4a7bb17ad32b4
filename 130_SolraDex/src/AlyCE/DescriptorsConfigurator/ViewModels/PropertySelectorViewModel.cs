/*
 * Configures the generic selector to list the descriptors of a PropertyDescriptorCollection in a
 * grid with one column.
 */
#region Using Directives

using System.Collections.ObjectModel;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Tools.Controls.SelectorView;
using SolraDex.AlyCE.Tools.Controls.ViewModels;

#endregion

namespace SolraDex.AlyCE.DescriptorsConfigurator.ViewModels
{
    public class PropertySelectorViewModel : SelectorViewModel<PropertyDescriptor, PropertyDescriptorCollection>
    {
        /// <summary>
        /// Constructors
        /// </summary>
        public PropertySelectorViewModel(PropertyDescriptorCollection collection)
            : base(collection)
        {
            // A new collection replaces whatever the base set, so PropertyName is the only column
            // shown.
            Columns = new ObservableCollection<GridColumnSV>();
            Columns.Add(new GridColumnSV("PropertyName", "Nome della proprietà"));
        }
    }
}
