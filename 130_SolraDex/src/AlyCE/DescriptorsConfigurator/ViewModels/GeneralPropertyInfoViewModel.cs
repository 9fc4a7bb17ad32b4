using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Tools.Controls.ViewModels;

namespace SolraDex.AlyCE.DescriptorsConfigurator.ViewModels
{
    /// <summary>
    /// Edits one property descriptor of an entity: name, descriptions, key and mandatory flags,
    /// domain (length, scale, range) and database mapping. Setters write straight into the
    /// descriptor and raise "State"; a name change also raises "PropertyDetailsViewModel", which
    /// the owners follow to rename the tree node.
    /// </summary>
    public class GeneralPropertyInfoViewModel : BaseViewModel
    {
        private IPropertyDescriptor _propertyDescriptor;
        private EntityDescriptor _entity;
        private bool _readOnly;

        public GeneralPropertyInfoViewModel(IPropertyDescriptor propertyDescriptor, EntityDescriptor entity)
        {
            _entity = entity;
            PropertyDescriptor = propertyDescriptor;
        }

        public EntityDescriptor Entity
        {
            get { return _entity; }
            set { _entity = value; OnPropertyChanged("Entity"); }
        }

        public IPropertyDescriptor PropertyDescriptor
        {
            get { return _propertyDescriptor; }
            set
            {
                _propertyDescriptor = value;
                OnPropertyChanged("PropertyDescriptor");
                OnPropertyChanged("IsVisible");
                OnPropertyChanged("PropertyNameVal");
                OnPropertyChanged("ShortDescriptions");
                OnPropertyChanged("Description");
                OnPropertyChanged("LongDescription");
                OnPropertyChanged("IsKey");
                OnPropertyChanged("Mandatory");
                OnPropertyChanged("DefaultValue");
                OnPropertyChanged("MaxLength");
                OnPropertyChanged("Scale");
                OnPropertyChanged("RangeName");
                OnPropertyChanged("GEType");
                OnPropertyChanged("TableName");
                OnPropertyChanged("FieldName");
                OnPropertyChanged("DbTypeName");
                OnPropertyChanged("AllowDBNull");
                if (value != null)
                    OnPropertyChanged("PropertyDetailsViewModel");
            }
        }

        public bool IsVisible
        {
            get { return _propertyDescriptor != null; }
        }

        public bool ReadOnly
        {
            get { return _readOnly; }
            set { _readOnly = value; OnPropertyChanged("ReadOnly"); }
        }

        public string PropertyNameVal
        {
            get { return _propertyDescriptor == null ? null : _propertyDescriptor.PropertyName; }
            set
            {
                if (_propertyDescriptor == null) return;
                _propertyDescriptor.PropertyName = value;
                OnPropertyChanged("PropertyNameVal");
                OnPropertyChanged("PropertyDetailsViewModel");
                OnPropertyChanged("State");
            }
        }

        public string ShortDescriptions
        {
            get { return Descriptions == null ? null : Descriptions.ShortDescription; }
            set { EnsureDescriptions().ShortDescription = value; Changed("ShortDescriptions"); }
        }

        public string Description
        {
            get { return Descriptions == null ? null : Descriptions.Description; }
            set { EnsureDescriptions().Description = value; Changed("Description"); }
        }

        public string LongDescription
        {
            get { return Descriptions == null ? null : Descriptions.InfoLine; }
            set { EnsureDescriptions().InfoLine = value; Changed("LongDescription"); }
        }

        public bool IsKey
        {
            get { return _propertyDescriptor != null && _propertyDescriptor.IsKey; }
            set
            {
                if (_propertyDescriptor == null) return;
                _propertyDescriptor.IsKey = value;
                if (_propertyDescriptor.PropertyDBMapDescriptor != null)
                    _propertyDescriptor.PropertyDBMapDescriptor.IsDbKey = value;
                Changed("IsKey");
            }
        }

        public bool Mandatory
        {
            get { return _propertyDescriptor != null && _propertyDescriptor.Mandatory; }
            set { if (_propertyDescriptor == null) return; _propertyDescriptor.Mandatory = value; Changed("Mandatory"); }
        }

        public string DefaultValue
        {
            get { return _propertyDescriptor == null ? null : _propertyDescriptor.DefaultValue; }
            set { if (_propertyDescriptor == null) return; _propertyDescriptor.DefaultValue = value; Changed("DefaultValue"); }
        }

        public int MaxLength
        {
            get { return DomainInfo == null ? 0 : DomainInfo.MaxLength; }
            set { if (DomainInfo == null) return; DomainInfo.MaxLength = value; Changed("MaxLength"); }
        }

        public int? Scale
        {
            get { return DomainInfo == null ? null : DomainInfo.Scale; }
            set { if (DomainInfo == null) return; DomainInfo.Scale = value; Changed("Scale"); }
        }

        public string RangeName
        {
            get { return DomainInfo == null ? null : DomainInfo.RangeName; }
            set { if (DomainInfo == null) return; DomainInfo.RangeName = value; Changed("RangeName"); }
        }

        public string GEType
        {
            get { return DomainInfo == null ? null : DomainInfo.GEType.ToString(); }
        }

        public string TableName
        {
            get { return DBMap == null ? null : DBMap.TableName; }
            set { if (DBMap == null) return; DBMap.TableName = value; Changed("TableName"); }
        }

        public string FieldName
        {
            get { return DBMap == null ? null : DBMap.FieldName; }
            set { if (DBMap == null) return; DBMap.FieldName = value; Changed("FieldName"); }
        }

        public string DbTypeName
        {
            get { return DBMap == null ? null : DBMap.DbTypeName; }
            set { if (DBMap == null) return; DBMap.DbTypeName = value; Changed("DbTypeName"); }
        }

        public bool AllowDBNull
        {
            get { return DBMap != null && DBMap.AllowDBNull; }
            set { if (DBMap == null) return; DBMap.AllowDBNull = value; Changed("AllowDBNull"); }
        }

        /// <summary>
        /// The property can be confirmed when it has a name, a domain and a database mapping that
        /// names its field and type.
        /// </summary>
        public bool CanConfirm()
        {
            return _propertyDescriptor != null
                   && !string.IsNullOrEmpty(_propertyDescriptor.PropertyName)
                   && DomainInfo != null
                   && DBMap != null
                   && !string.IsNullOrEmpty(DBMap.FieldName)
                   && !string.IsNullOrEmpty(DBMap.DbTypeName);
        }

        private IDescriptions Descriptions
        {
            get { return _propertyDescriptor == null ? null : _propertyDescriptor.Descriptions; }
        }

        private IPropertyDomainInfo DomainInfo
        {
            get { return _propertyDescriptor == null ? null : _propertyDescriptor.PropertyDomainInfo; }
        }

        private IPropertyDBMapDescriptor DBMap
        {
            get { return _propertyDescriptor == null ? null : _propertyDescriptor.PropertyDBMapDescriptor; }
        }

        private IDescriptions EnsureDescriptions()
        {
            if (_propertyDescriptor.Descriptions == null)
                _propertyDescriptor.Descriptions = new Descriptions();
            return _propertyDescriptor.Descriptions;
        }

        private void Changed(string propertyName)
        {
            OnPropertyChanged(propertyName);
            OnPropertyChanged("State");
        }
    }
}
