namespace SolraDex.AlyCE.DomainModel
{
    using System;
    using System.Collections.Generic;
    using System.ComponentModel;
    using System.ComponentModel.DataAnnotations;
    using System.Linq;
    using System.Reflection;
    using System.Runtime.Serialization;
    using SolraDex.AlyCE.Common;
    using SolraDex.AlyCE.MetaData.Descriptors;
    using SolraDex.AlyCE.MetaData.DescriptorsProvider;

    /// <summary>
    /// Base of every domain entity. It keeps the entity's own state (InternalState) and the state
    /// of the whole aggregate (State: an Unchanged entity whose children were added, changed or
    /// removed reads as Modified), raises the property notifications the generated setters call,
    /// reads and writes properties by name, validates with the data-annotation attributes of the
    /// entity and its metadata class, and compares entities of the same type (the generated
    /// classes add their key).
    /// A new entity is New; a change to any property of an Unchanged entity makes it Modified,
    /// except while it is being attached or mapped.
    /// </summary>
    [DataContract(IsReference = true)]
    public abstract class BaseEntity : IEntity, IEntityWithChildren, IEntityWithProperties, INotifyPropertyChanging, INotifyPropertyChanged
    {
        protected const string StatePropertyName = "State";
        protected const string InternalStatePropertyName = "InternalState";

        [DataMember(Name = "InternalState")]
        private State _internalState = State.New;

        private List<IEntityCollection> _children;

        private bool _isAttaching;

        private List<string> _modifiedProperties;

        private IEntityDescriptor _currentEntityDescriptor;

        /// <summary>
        /// The collections of the multiple internal relations (made on first use, also after a
        /// deserialization).
        /// </summary>
        private List<IEntityCollection> ChildCollections
        {
            get { return _children ?? (_children = new List<IEntityCollection>()); }
        }

        #region Notifications

        public event PropertyChangingEventHandler PropertyChanging;

        public event PropertyChangedEventHandler PropertyChanged;

        protected virtual void OnPropertyChanging(string propertyName)
        {
            var handler = PropertyChanging;
            if (handler != null)
            {
                handler(this, new PropertyChangingEventArgs(propertyName));
            }
        }

        /// <summary>
        /// A change of a plain property makes an Unchanged entity Modified.
        /// </summary>
        protected virtual void OnPropertyChanged(string propertyName)
        {
            if (propertyName != StatePropertyName && propertyName != InternalStatePropertyName
                && !_isAttaching && !((IEntityWithMappingCapabilities)this).IsInMapping
                && _internalState == State.Unchanged)
            {
                InternalState = State.Modified;
            }
            if (propertyName != StatePropertyName && propertyName != InternalStatePropertyName && !_isAttaching)
            {
                var modified = _modifiedProperties ?? (_modifiedProperties = new List<string>());
                if (!modified.Contains(propertyName)) modified.Add(propertyName);
            }

            var handler = PropertyChanged;
            if (handler != null)
            {
                handler(this, new PropertyChangedEventArgs(propertyName));
            }
        }

        #endregion

        #region State

        /// <summary>
        /// The properties (and relations) set since the entity was created or last made Unchanged,
        /// in the order of their first change; values loaded by the DAL do not count.
        /// </summary>
        public IReadOnlyList<string> GetModifiedProperties()
        {
            return _modifiedProperties == null ? new List<string>() : new List<string>(_modifiedProperties);
        }

        /// <summary>
        /// The state of this entity alone.
        /// </summary>
        public State InternalState
        {
            get { return _internalState; }
            set
            {
                if (_internalState == value) return;
                OnPropertyChanging(InternalStatePropertyName);
                _internalState = value;
                // An Unchanged entity has no pending change.
                if (value == State.Unchanged && _modifiedProperties != null) _modifiedProperties.Clear();
                OnPropertyChanged(InternalStatePropertyName);
            }
        }

        /// <summary>
        /// The state of the entity with its internal relations: an Unchanged entity with a child
        /// that is not Unchanged, or with a child removed, is Modified. Setting it sets InternalState.
        /// </summary>
        public State State
        {
            get
            {
                if (_internalState == State.Unchanged
                    && (GetDependentEntities().Any(e => e.State != State.Unchanged) || GetRemovableEntities().Any(e => e != null)))
                {
                    return State.Modified;
                }
                return _internalState;
            }
            set
            {
                OnPropertyChanging(StatePropertyName);
                InternalState = value;
                OnPropertyChanged(StatePropertyName);
            }
        }

        /// <summary>
        /// Makes the entity and the entities of its internal relations Unchanged, as they are after
        /// a read, for instance once a biz has completed a read entity.
        /// </summary>
        public void SetGraphUnchanged()
        {
            foreach (var dependent in GetDependentEntities().OfType<BaseEntity>().ToList())
            {
                dependent.SetGraphUnchanged();
            }
            InternalState = State.Unchanged;
        }

        /// <summary>
        /// Children of the multiple relations (removed ones too) and of the single internal relations.
        /// </summary>
        private IEnumerable<IEntity> GetDependentEntities()
        {
            foreach (var collection in ChildCollections.Where(c => c != null))
            {
                foreach (IEntity item in collection)
                {
                    if (item != null) yield return item;
                }
                foreach (IEntity item in collection.RemovedItems)
                {
                    if (item != null) yield return item;
                }
            }
            foreach (var property in GetSingleInternalRelationProperties(GetType()))
            {
                var child = property.GetValue(this, null) as IEntity;
                if (child != null) yield return child;
            }
        }

        private static IEnumerable<PropertyInfo> GetSingleInternalRelationProperties(Type type)
        {
            return type.GetProperties(BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic)
                .Where(p => p.GetIndexParameters().Length == 0 && p.IsDefined(typeof(InternalSingleRelationAttribute), true));
        }

        #endregion

        #region IEntity

        public bool IsExternalSyncEnabled { get; set; }

        public IEntityCollection ParentCollection { get; set; }

        public IEntity ParentEntity { get; set; }

        [DataMember]
        public string CurrentDeserializationLevel { get; set; }

        bool IEntityWithMappingCapabilities.IsInMapping { get; set; }

        /// <summary>
        /// The entity's metadata, found by its type name.
        /// </summary>
        public virtual IEntityDescriptor CurrentEntityDescriptor
        {
            get
            {
                if (_currentEntityDescriptor == null)
                {
                    _currentEntityDescriptor = GetDescriptorProvider().FindDescriptorsFromEntityName(GetType().Name);
                }
                return _currentEntityDescriptor;
            }
        }

        protected virtual IDescriptorProvider GetDescriptorProvider()
        {
            return DescriptorProvider.Instance;
        }

        /// <summary>
        /// The key bound to this entity: it reads and writes the entity's key properties.
        /// </summary>
        public IEntityKey CurrentKey
        {
            get { return CreateKey(this); }
        }

        /// <summary>
        /// A new detached key; the generated entities return their own key type.
        /// </summary>
        public virtual IEntityKey CreateKey()
        {
            return null;
        }

        /// <summary>
        /// A key bound to the given entity; the generated entities return their own key type.
        /// </summary>
        public virtual IEntityKey CreateKey(IEntity entity)
        {
            return null;
        }

        /// <summary>
        /// True for an entity that belongs to no other entity.
        /// </summary>
        public bool IsRootEntity
        {
            get { return ParentEntity == null; }
        }

        public IEntity GetRootEntity()
        {
            IEntity root = this;
            while (root.ParentEntity != null)
            {
                root = root.ParentEntity;
            }
            return root;
        }

        IEnumerable<IEntity> IEntity.GetRemovableEntities()
        {
            return GetRemovableEntities();
        }

        /// <summary>
        /// The entities detached from the single internal relations, which a save deletes.
        /// </summary>
        protected virtual IEnumerable<IEntity> GetRemovableEntities()
        {
            return Enumerable.Empty<IEntity>();
        }

        /// <summary>
        /// Sets the properties that carry a DefaultValueAttribute to that value.
        /// </summary>
        public virtual void InitializeWithDefaults()
        {
            foreach (System.ComponentModel.PropertyDescriptor property in TypeDescriptor.GetProperties(this))
            {
                var defaultValue = property.Attributes[typeof(DefaultValueAttribute)] as DefaultValueAttribute;
                if (defaultValue != null && !property.IsReadOnly)
                {
                    property.SetValue(this, defaultValue.Value);
                }
            }
        }

        void IEntity.InitializeRequiredInternalRelations()
        {
            InitializeRequiredInternalRelations();
        }

        /// <summary>
        /// The generated entities create here the entities of their mandatory single internal
        /// relations; an entity without such relations has nothing to create.
        /// </summary>
        protected virtual void InitializeRequiredInternalRelations()
        {
        }

        #endregion

        #region Property access

        public virtual object GetPropertyValue(string propertyName)
        {
            return GetProperty(propertyName).GetValue(this, null);
        }

        public virtual void SetPropertyValue(string propertyName, object value)
        {
            GetProperty(propertyName).SetValue(this, value, null);
        }

        private PropertyInfo GetProperty(string propertyName)
        {
            if (string.IsNullOrEmpty(propertyName)) throw new ArgumentNullException("propertyName");
            var property = GetType()
                .GetProperties(BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic)
                .Where(p => p.Name == propertyName && p.GetIndexParameters().Length == 0)
                .OrderBy(p => p.DeclaringType == GetType() ? 0 : 1)
                .FirstOrDefault();
            if (property == null)
            {
                throw new ArgumentException(string.Format("'{0}' is not a property of {1}", propertyName, GetType().Name), "propertyName");
            }
            return property;
        }

        /// <summary>
        /// The value of the description property of the entity's metadata, as text.
        /// </summary>
        public virtual string GetCurrentEntityDescription()
        {
            var descriptor = CurrentEntityDescriptor;
            var description = descriptor != null ? descriptor.DescriptionProperty : null;
            if (description == null) return null;
            var value = GetPropertyValue(description.PropertyName);
            return value != null ? value.ToString() : null;
        }

        /// <summary>
        /// The list of allowed values of a property, from the range named in its metadata (empty
        /// when the property has no range).
        /// </summary>
        public IRangeValueItemList GetRangeValueCollection(string propertyName)
        {
            var descriptor = CurrentEntityDescriptor;
            var property = descriptor != null ? descriptor.Properties.Find(propertyName) : null;
            var rangeName = property != null && property.PropertyDomainInfo != null ? property.PropertyDomainInfo.RangeName : null;
            return new RangeValueItemListInternal(rangeName);
        }

        #endregion

        #region Relations

        List<IEntityCollection> IEntityWithChildren.Children
        {
            get { return ChildCollections; }
        }

        /// <summary>
        /// Registers a collection of a multiple internal relation.
        /// </summary>
        protected void AddChildrenCollection(IEntityCollection collection)
        {
            if (collection != null && !ChildCollections.Contains(collection))
            {
                if (collection.ParentEntity == null) collection.ParentEntity = this;
                ChildCollections.Add(collection);
            }
        }

        protected void RemoveChildrenCollection(IEntityCollection collection)
        {
            ChildCollections.Remove(collection);
        }

        /// <summary>
        /// Checked before a single internal relation changes: the new entity must belong to no
        /// other entity. Attaching again the entity that was detached from the relation takes it
        /// out of the removable ones.
        /// </summary>
        protected void ValidateInternalRelationCondition<T>(string propertyName, string removedPropertyName, T value)
            where T : class, IEntity
        {
            if (value == null) return;
            if (value.ParentEntity != null && !ReferenceEquals(value.ParentEntity, this))
            {
                throw new InvalidOperationException(string.Format(
                    "{0}.{1}: the entity belongs to another {2}", GetType().Name, propertyName, value.ParentEntity.GetType().Name));
            }
            if (!string.IsNullOrEmpty(removedPropertyName) && ReferenceEquals(GetPropertyValue(removedPropertyName), value))
            {
                SetPropertyValue(removedPropertyName, null);
            }
        }

        /// <summary>
        /// Sets an external relation from the key of the related entity alone: the relation gets
        /// an entity of the property's type that holds that key and counts as read.
        /// </summary>
        public void LoadExternal(string navigationPropertyName, BaseKey externalKey)
        {
            var property = GetProperty(navigationPropertyName);
            BaseEntity external = null;
            if (externalKey != null)
            {
                external = (BaseEntity)FactoryBase.CreateInstance(property.PropertyType);
                var boundKey = external.CreateKey(external);
                foreach (var keyProperty in externalKey.GetType().GetProperties(BindingFlags.Instance | BindingFlags.Public)
                             .Where(p => p.DeclaringType != typeof(BaseKey) && p.CanRead && p.GetIndexParameters().Length == 0))
                {
                    boundKey.SetPropertyValue(keyProperty.Name, keyProperty.GetValue(externalKey, null));
                }
                external.InternalState = State.Unchanged;
            }
            SetPropertyValue(navigationPropertyName, external);
        }

        #endregion

        #region Attach

        /// <summary>
        /// While attaching, property changes do not alter the state and the child collections also
        /// hand on their removed entities.
        /// </summary>
        internal void BeginAttach()
        {
            _isAttaching = true;
            foreach (IAttachAwareCollection collection in ChildCollections.Where(c => c != null))
            {
                collection.BeginAttach();
            }
        }

        internal void EndAttach()
        {
            foreach (IAttachAwareCollection collection in ChildCollections.Where(c => c != null))
            {
                collection.EndAttach();
            }
            _isAttaching = false;
        }

        #endregion

        #region Validation

        /// <summary>
        /// Validates the whole entity; the failures go to the current session's messages.
        /// </summary>
        public bool Validate()
        {
            var validationResults = new List<ValidationResult>();
            var isValid = Validate(validationResults);
            Validations.ValidationHelper.AddValidationErrorsToCurrentSession(validationResults);
            return isValid;
        }

        public bool Validate(ICollection<ValidationResult> validationResults)
        {
            return ValidateImplementation(new ValidationContext(this, null, null), validationResults);
        }

        /// <summary>
        /// Validates one property; the failures go to the current session's messages.
        /// </summary>
        public bool ValidateProperty(string propertyName)
        {
            var validationResults = new List<ValidationResult>();
            var isValid = ValidateProperty(propertyName, validationResults);
            Validations.ValidationHelper.AddValidationErrorsToCurrentSession(validationResults);
            return isValid;
        }

        public bool ValidateProperty(string propertyName, ICollection<ValidationResult> validationResults)
        {
            return ValidatePropertyImplementation(propertyName, new ValidationContext(this, null, null) { MemberName = propertyName }, validationResults);
        }

        /// <summary>
        /// The attributes of every property (those of the metadata class included) and the
        /// entity's IValidatableObject rules.
        /// </summary>
        protected virtual bool ValidateImplementation(ValidationContext validationContext, ICollection<ValidationResult> validationResults)
        {
            return Validator.TryValidateObject(this, validationContext, validationResults, true);
        }

        protected virtual bool ValidatePropertyImplementation(string propertyName, ValidationContext validationContext, ICollection<ValidationResult> validationResults)
        {
            return Validator.TryValidateProperty(GetPropertyValue(propertyName), validationContext, validationResults);
        }

        #endregion

        #region Equality

        /// <summary>
        /// Only an entity of the same type can be equal; the generated classes then compare keys.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (ReferenceEquals(this, obj)) return true;
            return obj != null && obj.GetType() == GetType();
        }

        public override int GetHashCode()
        {
            return GetType().GetHashCode();
        }

        /// <summary>
        /// New entities have no key of their own yet: one is equal only to itself.
        /// </summary>
        protected bool CustomEqualityEvaluationForAddedItems(BaseEntity other)
        {
            if (other == null) return false;
            if (_internalState == State.New || other._internalState == State.New)
            {
                return ReferenceEquals(this, other);
            }
            return true;
        }

        #endregion

        public override string ToString()
        {
            var key = CurrentKey;
            return key != null ? string.Format("{0} {1}", GetType().Name, key) : GetType().Name;
        }
    }
}
