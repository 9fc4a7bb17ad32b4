/*
 * Pairs one property of the principal entity with one property of the dependant entity. Two
 * bindable collections supply the candidates, and two selected properties hold the choice. Two
 * read-only collections given to the constructor list properties that may not be picked.
 * CanConfirm accepts a pair only when both sides are chosen, their GEType values match, and
 * neither appears in those excluded collections.
 */
#region Using Directives

using System;
using System.Linq;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Tools.Controls.ViewModels;


#endregion

namespace SolraDex.AlyCE.DescriptorsConfigurator.ViewModels
{
    public class RelationPropertiesSelectorViewModel : SimpleSelectorViewModel
    {
        private PropertyDescriptorCollection _propertyDescriptorCollectionPrinc;
        private PropertyDescriptorCollection _propertyDescriptorCollectionDip;
        private IPropertyDescriptor _selectedPropertyPrinc;
        private IPropertyDescriptor _selectedPropertyDip;
        private readonly PropertyDescriptorCollection _PrincipalProprieties;
        private readonly PropertyDescriptorCollection _DependantProprieties;

        public PropertyDescriptorCollection PropertyDescriptorCollectionPrinc
        {
            get { return _propertyDescriptorCollectionPrinc; }
            set
            {
                _propertyDescriptorCollectionPrinc = value;
                OnPropertyChanged("PropertyDescriptorCollectionPrinc");
            }
        }

        public IPropertyDescriptor SelectedPropertyPrinc
        {
            get { return _selectedPropertyPrinc; }
            set
            {
                _selectedPropertyPrinc = value;
                OnPropertyChanged("SelectedPropertyPrinc");
            }
        }

        public PropertyDescriptorCollection PropertyDescriptorCollectionDip
        {
            get { return _propertyDescriptorCollectionDip; }
            set
            {
                _propertyDescriptorCollectionDip = value;
                OnPropertyChanged("PropertyDescriptorCollectionDip");
            }
        }

        public IPropertyDescriptor SelectedPropertyDip
        {
            get { return _selectedPropertyDip; }
            set
            {
                _selectedPropertyDip = value;
                // Picking a key property on the dependant side also raises a notification for
                // RelationDescriptor, so bindings on that name refresh; a non-key or null choice
                // raises only SelectedPropertyDip.
                if (_selectedPropertyDip != null && _selectedPropertyDip.IsKey)
                {
                    OnPropertyChanged("RelationDescriptor");
                }

                OnPropertyChanged("SelectedPropertyDip");
            }
        }

        public RelationPropertiesSelectorViewModel(PropertyDescriptorCollection propertyCollPrinc, PropertyDescriptorCollection principalProprieties, PropertyDescriptorCollection propertyCollDip, PropertyDescriptorCollection dependantProprieties)
        {
            PropertyDescriptorCollectionPrinc = propertyCollPrinc;
            PropertyDescriptorCollectionDip = propertyCollDip;
            // These are kept only for the exclusion checks in CanConfirm and are not exposed.
            _PrincipalProprieties = principalProprieties;
            _DependantProprieties = dependantProprieties;
        }

        /// <summary>
        /// verifica se si può confermare la selezione
        /// </summary>
        public override bool CanConfirm()
        {
            // This comes first because the next check reads PropertyDomainInfo on both selections.
            if (SelectedPropertyPrinc == null || SelectedPropertyDip == null)
                return false;

            // Both ends must have the same domain type; two properties whose GEType values differ
            // are refused even when neither is excluded.
            if (SelectedPropertyPrinc.PropertyDomainInfo.GEType != SelectedPropertyDip.PropertyDomainInfo.GEType)
                return false;

            // One excluded side is enough to refuse. A principal property found in
            // _PrincipalProprieties blocks confirmation even when the dependant property is free
            // and the types match.
            if (_PrincipalProprieties.Contains(SelectedPropertyPrinc) || _DependantProprieties.Contains(SelectedPropertyDip))
                return false;

            return true;
        }
    }
}
