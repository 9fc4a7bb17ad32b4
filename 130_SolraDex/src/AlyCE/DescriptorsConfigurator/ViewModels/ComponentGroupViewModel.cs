/*
 * Wraps one component group descriptor for binding. Assigning the descriptor raises change
 * notifications for itself and for the properties derived from it, so all bound views refresh
 * together. The description is an editable pass-through that writes straight into the wrapped
 * descriptor.
 */
using System.ComponentModel;
using System.Windows;
using SolraDex.AlyCE.DescriptorsConfigurator.Localizations;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.MetaData.FormsDescriptors;
using SolraDex.AlyCE.Tools.Controls.Selectors;
using SolraDex.AlyCE.Tools.Controls.SelectorView;
using SolraDex.AlyCE.Tools.Controls.ViewModels;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.Tools.Controls.Layouts;
using SolraDex.AlyCE.Presentation.Messages;
using SolraDex.AlyCE.Presentation.Entities;
using SolraDex.AlyCE.Presentation.Commands;
using DevExpress.Xpf.Grid;

namespace SolraDex.AlyCE.DescriptorsConfigurator.ViewModels
{
    public class ComponentGroupViewModel : BaseViewModel
    {
        private IComponentGroupDescriptor _componentGroup;
        public IComponentGroupDescriptor ComponentGroup
        {
            get { return _componentGroup; }
            // Dependent property names are notified too, because they read from the descriptor and
            // would otherwise show stale values after a swap.
            set
            {
                _componentGroup = value;
                OnPropertyChanged("ComponentGroup");
                OnPropertyChanged("ComponentGroupDescription");
                OnPropertyChanged("ComponentGroupCustomizationName");
                OnPropertyChanged("ComponentGroupIsStandard");
            }
        }

        public string ComponentGroupDescription
        {
            // Returns an empty string while no descriptor is set, so bindings never receive null
            // for a missing group.
            get { if (ComponentGroup != null)return _componentGroup.Description; else return string.Empty; }
            // Writes directly into the descriptor, so ComponentGroup must be non-null here; it
            // also raises State so anything bound to it is re-evaluated.
            set { ComponentGroup.Description = value; OnPropertyChanged("ComponentGroupDescription"); OnPropertyChanged("State"); }
        }

        public ComponentGroupViewModel(IComponentGroupDescriptor componentGroup)
        {
            ComponentGroup = componentGroup;
        }
    }
}
