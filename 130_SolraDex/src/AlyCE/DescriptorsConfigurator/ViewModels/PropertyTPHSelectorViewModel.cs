/*
 * Edits an existing property descriptor, or a new text property, through a
 * GeneralPropertyInfoViewModel. Passing null as the descriptor means creation: the entity builds a
 * text descriptor, and it is then taken out of the entity's Properties so it belongs only to this
 * selector. Confirmation needs a non-empty name, the base check and the inner view model's own
 * check.
 */
#region Using Directives

using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Tools.Controls.ViewModels;

#endregion

namespace SolraDex.AlyCE.DescriptorsConfigurator.ViewModels
{
    public class PropertyTPHSelectorViewModel : SimpleSelectorViewModel
    {
        private GeneralPropertyInfoViewModel _propertyViewModel;
        private IPropertyDescriptor _propertyDescriptor;

        public GeneralPropertyInfoViewModel PropertyViewModel
        {
            get { return _propertyViewModel; }
            set
            {
                _propertyViewModel = value;
                OnPropertyChanged("PropertyViewModel");
            }
        }

        public IPropertyDescriptor PropertyDescriptorTPH
        {
            get { return _propertyDescriptor; }
            set
            {
                _propertyDescriptor = value;
                OnPropertyChanged("PropertyDescriptorTPH");
            }
        }

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="propertyDesc"></param>
        /// <param name="entity"></param>
        public PropertyTPHSelectorViewModel(IPropertyDescriptor propertyDesc, EntityDescriptor entity)
        {
            _propertyDescriptor = propertyDesc;

            if (_propertyDescriptor == null)
            {
                _propertyDescriptor = entity.AddTextPropertyDescriptor(string.Empty, false, true, 512);
                // Removing it means the entity's property list is left unchanged. The cast assumes
                // the factory returned the concrete PropertyDescriptor type.
                entity.Properties.Remove((PropertyDescriptor)_propertyDescriptor);
            }
        
            PropertyViewModel = new GeneralPropertyInfoViewModel(_propertyDescriptor, entity);
        }

        public override bool CanConfirm()
        {
            // The name is checked before the other checks run, so an unnamed property is always
            // rejected.
            if (string.IsNullOrEmpty(_propertyViewModel.PropertyNameVal))
                return false;

            if (base.CanConfirm() && _propertyViewModel.CanConfirm())
                return true;
            else
                return false;
        }
    }
}
