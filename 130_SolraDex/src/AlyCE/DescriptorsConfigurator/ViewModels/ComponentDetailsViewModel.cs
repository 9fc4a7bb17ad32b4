/*
 * Shows one component descriptor in a details panel and keeps bindings current through change
 * notifications. Setting Component also refreshes every property computed from it, and editing
 * ComponentDescription writes straight into the descriptor. IsVisible is true only while a
 * descriptor is set.
 */
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Tools.Controls.DynamicCombobox;
using SolraDex.AlyCE.Tools.Controls.ViewModels;
using System.ComponentModel;

namespace SolraDex.AlyCE.DescriptorsConfigurator.ViewModels
{
    public class ComponentDetailsViewModel : BaseViewModel
    {
        
        IComponentDescriptor _component;
        

        public ComponentDetailsViewModel(IComponentDescriptor comp)
        {
            Component = comp;
        }

        #region public properties

        public IComponentDescriptor Component
        {
            get { return _component; }
            // Besides Component, the notifications cover IsVisible, ComponentDescription and
            // ComponentChain, because each of those is computed from the descriptor; without them
            // the bound views would keep showing the previous component.
            set
            {
                _component = value;
                OnPropertyChanged("Component");
                OnPropertyChanged("IsVisible");
                OnPropertyChanged("ComponentDescription");
                OnPropertyChanged("ComponentChain");
            }
        }

        public string ComponentDescription
        {
            get
            {
                if (Component != null)
                    return Component.Description;
                return string.Empty;
            }
            // With no descriptor the value is dropped and nothing is raised. "ModifyComponent" and
            // "State" are not properties here; a listener such as ComponentGroupListViewModel
            // re-raises every name it receives.
            set
            {
                if (Component != null)
                {
                    Component.Description = value;
                    OnPropertyChanged("ComponentDescription");
                    OnPropertyChanged("ModifyComponent");
                    OnPropertyChanged("State");
                }
            }
        }
        public string ComponentChain
        {
            get
            {
               return string.Empty;
            }
            set
            {
                // do nothing
            }
        }
        public bool IsVisible
        {
            get
            {
                return Component != null;
            }
        }
        #endregion public properties

    }
}
