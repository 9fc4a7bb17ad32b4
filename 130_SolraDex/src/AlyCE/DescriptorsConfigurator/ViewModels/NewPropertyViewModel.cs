using System;
using System.Collections.Generic;
using System.Linq;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Tools.Controls.ViewModels;

namespace SolraDex.AlyCE.DescriptorsConfigurator.ViewModels
{
    /// <summary>A property template the new-property dialog offers (the entity's TemplateList).</summary>
    public class PropertyTemplateItem
    {
        public PropertyTemplateItem(string templateCode)
        {
            TemplateCode = templateCode;
        }

        public string TemplateCode { get; private set; }

        public override string ToString()
        {
            return TemplateCode;
        }
    }

    /// <summary>
    /// Dialog for a new property of an entity: a template and a name. The name must be new in the
    /// entity and, for a derived entity, in its base entity (compared ignoring case and spaces).
    /// </summary>
    public class NewPropertyViewModel : SimpleSelectorViewModel
    {
        private readonly IEntityDescriptor _entity;
        private readonly IEntityDescriptor _baseEntity;
        private PropertyTemplateItem _selectedTemplate;
        private string _propertyName;

        public NewPropertyViewModel(IEntityDescriptor entity, IEntityDescriptor baseEntity)
        {
            _entity = entity;
            _baseEntity = baseEntity;
            Templates = EntityDescriptor.TemplateList.Select(code => new PropertyTemplateItem(code)).ToList();
        }

        public List<PropertyTemplateItem> Templates { get; private set; }

        public PropertyTemplateItem SelectedTemplate
        {
            get { return _selectedTemplate; }
            set { _selectedTemplate = value; OnPropertyChanged("SelectedTemplate"); }
        }

        public string PropertyName
        {
            get { return _propertyName; }
            set { _propertyName = value; OnPropertyChanged("PropertyName"); }
        }

        public override bool CanConfirm()
        {
            if (SelectedTemplate == null || string.IsNullOrEmpty(PropertyName))
                return false;
            return !HasProperty(_entity, PropertyName) && !HasProperty(_baseEntity, PropertyName);
        }

        private static bool HasProperty(IEntityDescriptor entity, string name)
        {
            if (entity == null || entity.Properties == null) return false;
            string wanted = name.Trim();
            return entity.Properties.Any(p => p.PropertyName != null
                && string.Equals(p.PropertyName.Trim(), wanted, StringComparison.OrdinalIgnoreCase));
        }
    }
}
