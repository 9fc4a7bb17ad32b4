#pragma warning disable 1591

namespace SolraDex.AlyCE.MetaData
{
    using SolraDex.AlyCE.MetaData;
    using System;
    using System.Collections.Generic;
    using System.Collections.Specialized;
    using System.ComponentModel;
    using System.Linq;
    using System.Runtime.CompilerServices;
    using SolraDex.AlyCE.MetaData.Descriptors;
    using SolraDex.AlyCE.MetaData.ExtendedMetaData.Manager;
    using SolraDex.AlyCE.MetaData.ExtendedMetaData.Manager.ExtendedProperties;
    
    /// <summary>
    /// Plain bag of auto-properties with no logic and no links to the other classes; no value is
    /// checked when it is set.
    /// </summary>
    public class DomainInfo
    {
        public string ind_datatype { get; set; }
        /// <summary>
        /// Nullable&lt;int&gt; members keep "not given" apart from zero, while FormatType, a plain
        /// int, reads 0 when never set.
        /// </summary>
        public Nullable<int> MaxLength { get; set; }
        public Nullable<int> Digits { get; set; }
        public Nullable<int> num_formato { get; set; }
        public int FormatType { get; set; }
        public string ComparableToZero { get; set; }
        public string CurrencyType { get; set; }
        public string ind_punteggiatura { get; set; }
        public string ind_filler_zero { get; set; }
        public string AlphaNumeric { get; set; }
        public string StringCaseFormat { get; set; }
        public string ErWinDomainCode { get; set; }
    }
    
    /// <summary>
    /// Hub of the entity graph: holds one single-valued link to a MetaBiz and seven collections
    /// (BizSetWhenRoot, two external-relation lists, two internal-relation lists, EntityElements
    /// and AvailableDeserializationsLevels). While a collection is a FixupCollection, each change
    /// to it rewrites the matching back-reference on the added or removed items.
    /// </summary>
    public class MetaEntity : INamedEntity, SolraDex.AlyCE.MetaData.Descriptors.IDescriptionsId
    {
        #region Private Fields
    
        private string _entityName;
        private Nullable<int> _hierarchyType;
        private string _baseEntityName;
        private string _certainlyBizName;
        private bool _isRemoved;
        private string _tPHPropertyName;
        private string _tPHDiscriminatorValue;
        private int _embeddedEntityType;
        private Nullable<long> _descriptionId;
        private Nullable<long> _shortDescriptionId;
        private Nullable<long> _infoLineId;
        private Nullable<short> _extendedAttributesType;
        private MetaBiz _certainlyBizOwner;
        /// <summary>
        /// Collection backing fields start null and are filled by their getters on first read, so
        /// the getters never return null.
        /// </summary>
        private ICollection<MetaBiz> _bizSetWhenRoot;
        private ICollection<MetaExternalRelation> _externalRelationsWhenPrincipal;
        private ICollection<MetaExternalRelation> _externalRelationsWhenExternal;
        private ICollection<MetaInternalRelation> _internalRelationsWhenPrincipal;
        private ICollection<MetaInternalRelation> _internalRelationsWhenDependent;
        private ICollection<MetaEntityElement> _entityElements;
        private ICollection<MetaEntityDeserializationLevel> _availableDeserializationsLevels;
    
        #endregion
        #region IssueDescription Members
    
        /// <summary>
        /// Computed from EntityName on each read rather than stored, so it is null until a name is
        /// set and follows later renames.
        /// </summary>
        public string DefaultDescription
        {
            get
            {
                return EntityName;
            }
        }
        #endregion
        #region Primitive Properties
        /// <summary>
        /// Stored as is; elements, levels and relations linked to this entity keep the name they
        /// copied at link time until they are relinked.
        /// </summary>
        public virtual string EntityName
        {
            get
            {
                return _entityName;
            }
            set
            {
                _entityName = value;
            }
        }
    
        public virtual Nullable<int> HierarchyType
        {
            get
            {
                return _hierarchyType;
            }
            set
            {
                _hierarchyType = value;
            }
        }
    
        public virtual string BaseEntityName
        {
            get
            {
                return _baseEntityName;
            }
            set
            {
                _baseEntityName = value;
            }
        }
    
        /// <summary>
        /// Key of the CertainlyBizOwner link: a new name that differs from the linked owner's
        /// BizName drops the link before the name is stored. Example: owner BizName "A", then set
        /// "B": CertainlyBizOwner becomes null, the owner's CertainlyInternalEntities loses this
        /// entity, and the name ends as "B". Setting the value already held does nothing.
        /// </summary>
        public virtual string CertainlyBizName
        {
            get
            {
                return _certainlyBizName;
            }
            set
            {
                try
                {
                    // Raised before the owner is cleared so FixupCertainlyBizOwner, reached
                    // through the CertainlyBizOwner setter, skips its null assignment while this
                    // setter is still running.
                    _settingFK = true;
                    if (_certainlyBizName != value)
                    {
                        // Only a mismatch detaches; when the owner's BizName already equals the
                        // new value, as when FixupCertainlyBizOwner copies it in, the link stays.
                        if (CertainlyBizOwner != null && CertainlyBizOwner.BizName != value)
                        {
                            CertainlyBizOwner = null;
                        }
                        _certainlyBizName = value;
                    }
                }
                finally
                {
                    // Lowered in finally so the flag cannot stay set if detaching the owner
                    // throws, which would otherwise stop later direct clears from nulling the
                    // name.
                    _settingFK = false;
                }
            }
        }
    
        /// <summary>
        /// Only stored; no getter, collection or fixup in these classes skips items whose flag is
        /// set.
        /// </summary>
        public virtual bool IsRemoved
        {
            get
            {
                return _isRemoved;
            }
            set
            {
                _isRemoved = value;
            }
        }
    
        public virtual string TPHPropertyName
        {
            get
            {
                return _tPHPropertyName;
            }
            set
            {
                _tPHPropertyName = value;
            }
        }
    
        public virtual string TPHDiscriminatorValue
        {
            get
            {
                return _tPHDiscriminatorValue;
            }
            set
            {
                _tPHDiscriminatorValue = value;
            }
        }
    
        public virtual int EmbeddedEntityType
        {
            get
            {
                return _embeddedEntityType;
            }
            set
            {
                _embeddedEntityType = value;
            }
        }
    
        public virtual Nullable<long> DescriptionId
        {
            get
            {
                return _descriptionId;
            }
            set
            {
                _descriptionId = value;
            }
        }
    
        public virtual Nullable<long> ShortDescriptionId
        {
            get
            {
                return _shortDescriptionId;
            }
            set
            {
                _shortDescriptionId = value;
            }
        }
    
        public virtual Nullable<long> InfoLineId
        {
            get
            {
                return _infoLineId;
            }
            set
            {
                _infoLineId = value;
            }
        }
    
        public virtual Nullable<short> ExtendedAttributesType
        {
            get
            {
                return _extendedAttributesType;
            }
            set
            {
                _extendedAttributesType = value;
            }
        }
        #endregion
        #region Navigation Properties
    
        /// <summary>
        /// One side of the owner link; the other side is the owner's CertainlyInternalEntities
        /// collection, kept in step by FixupCertainlyBizOwner.
        /// </summary>
        public virtual MetaBiz CertainlyBizOwner
        {
            get
            {
                return _certainlyBizOwner;
            }
            set
            {
                // Assigning the object already held is a no-op; this ends any round trip in which
                // the other side assigns the same owner back.
                if (!ReferenceEquals(_certainlyBizOwner, value))
                {
                    var previousValue = _certainlyBizOwner;
                    // The field is stored before the fixup runs, so FixupCertainlyBizOwner reads
                    // the new owner through the property and gets the old one only as its
                    // argument.
                    _certainlyBizOwner = value;
                    FixupCertainlyBizOwner(previousValue);
                }
            }
        }
    
        /// <summary>
        /// Created on first read as a FixupCollection whose CollectionChanged handler sets each
        /// added MetaBiz's RootEntity to this entity.
        /// </summary>
        public virtual ICollection<MetaBiz> BizSetWhenRoot
        {
            get
            {
                if (_bizSetWhenRoot == null)
                {
                    var newCollection = new FixupCollection<MetaBiz>();
                    newCollection.CollectionChanged += FixupBizSetWhenRoot;
                    _bizSetWhenRoot = newCollection;
                }
                return _bizSetWhenRoot;
            }
            // Replacing the collection moves the handler: it is removed from the old one and
            // attached to the new one only when each is a FixupCollection; any other ICollection
            // is stored without a handler, so later adds to it set no RootEntity. Items already in
            // the new collection are not touched, and assigning null makes the next read create a
            // fresh empty collection.
            set
            {
                if (!ReferenceEquals(_bizSetWhenRoot, value))
                {
                    // The as cast yields null for a collection that never had the handler, so
                    // nothing is unsubscribed from it.
                    var previousValue = _bizSetWhenRoot as FixupCollection<MetaBiz>;
                    if (previousValue != null)
                    {
                        previousValue.CollectionChanged -= FixupBizSetWhenRoot;
                    }
                    _bizSetWhenRoot = value;
                    var newValue = value as FixupCollection<MetaBiz>;
                    if (newValue != null)
                    {
                        newValue.CollectionChanged += FixupBizSetWhenRoot;
                    }
                }
            }
        }
    
        /// <summary>
        /// Same lazy-create and handler-swap pattern as BizSetWhenRoot; each added relation gets
        /// its PrincipalEntity set to this entity through FixupExternalRelationsWhenPrincipal.
        /// </summary>
        public virtual ICollection<MetaExternalRelation> ExternalRelationsWhenPrincipal
        {
            get
            {
                if (_externalRelationsWhenPrincipal == null)
                {
                    var newCollection = new FixupCollection<MetaExternalRelation>();
                    newCollection.CollectionChanged += FixupExternalRelationsWhenPrincipal;
                    _externalRelationsWhenPrincipal = newCollection;
                }
                return _externalRelationsWhenPrincipal;
            }
            set
            {
                if (!ReferenceEquals(_externalRelationsWhenPrincipal, value))
                {
                    var previousValue = _externalRelationsWhenPrincipal as FixupCollection<MetaExternalRelation>;
                    if (previousValue != null)
                    {
                        previousValue.CollectionChanged -= FixupExternalRelationsWhenPrincipal;
                    }
                    _externalRelationsWhenPrincipal = value;
                    var newValue = value as FixupCollection<MetaExternalRelation>;
                    if (newValue != null)
                    {
                        newValue.CollectionChanged += FixupExternalRelationsWhenPrincipal;
                    }
                }
            }
        }
    
        /// <summary>
        /// Same pattern; each added relation gets its ExternalEntity set to this entity through
        /// FixupExternalRelationsWhenExternal.
        /// </summary>
        public virtual ICollection<MetaExternalRelation> ExternalRelationsWhenExternal
        {
            get
            {
                if (_externalRelationsWhenExternal == null)
                {
                    var newCollection = new FixupCollection<MetaExternalRelation>();
                    newCollection.CollectionChanged += FixupExternalRelationsWhenExternal;
                    _externalRelationsWhenExternal = newCollection;
                }
                return _externalRelationsWhenExternal;
            }
            set
            {
                if (!ReferenceEquals(_externalRelationsWhenExternal, value))
                {
                    var previousValue = _externalRelationsWhenExternal as FixupCollection<MetaExternalRelation>;
                    if (previousValue != null)
                    {
                        previousValue.CollectionChanged -= FixupExternalRelationsWhenExternal;
                    }
                    _externalRelationsWhenExternal = value;
                    var newValue = value as FixupCollection<MetaExternalRelation>;
                    if (newValue != null)
                    {
                        newValue.CollectionChanged += FixupExternalRelationsWhenExternal;
                    }
                }
            }
        }
    
        /// <summary>
        /// Same pattern; each added relation gets PrincipalEntity set to this entity, and that
        /// setter then copies this entity's name into the relation's PrincipalEntityName.
        /// </summary>
        public virtual ICollection<MetaInternalRelation> InternalRelationsWhenPrincipal
        {
            get
            {
                if (_internalRelationsWhenPrincipal == null)
                {
                    var newCollection = new FixupCollection<MetaInternalRelation>();
                    newCollection.CollectionChanged += FixupInternalRelationsWhenPrincipal;
                    _internalRelationsWhenPrincipal = newCollection;
                }
                return _internalRelationsWhenPrincipal;
            }
            set
            {
                if (!ReferenceEquals(_internalRelationsWhenPrincipal, value))
                {
                    var previousValue = _internalRelationsWhenPrincipal as FixupCollection<MetaInternalRelation>;
                    if (previousValue != null)
                    {
                        previousValue.CollectionChanged -= FixupInternalRelationsWhenPrincipal;
                    }
                    _internalRelationsWhenPrincipal = value;
                    var newValue = value as FixupCollection<MetaInternalRelation>;
                    if (newValue != null)
                    {
                        newValue.CollectionChanged += FixupInternalRelationsWhenPrincipal;
                    }
                }
            }
        }
    
        /// <summary>
        /// Same pattern for the dependent end; each added relation gets DependentEntity set to this
        /// entity and copies its name into DependentEntityName.
        /// </summary>
        public virtual ICollection<MetaInternalRelation> InternalRelationsWhenDependent
        {
            get
            {
                if (_internalRelationsWhenDependent == null)
                {
                    var newCollection = new FixupCollection<MetaInternalRelation>();
                    newCollection.CollectionChanged += FixupInternalRelationsWhenDependent;
                    _internalRelationsWhenDependent = newCollection;
                }
                return _internalRelationsWhenDependent;
            }
            set
            {
                if (!ReferenceEquals(_internalRelationsWhenDependent, value))
                {
                    var previousValue = _internalRelationsWhenDependent as FixupCollection<MetaInternalRelation>;
                    if (previousValue != null)
                    {
                        previousValue.CollectionChanged -= FixupInternalRelationsWhenDependent;
                    }
                    _internalRelationsWhenDependent = value;
                    var newValue = value as FixupCollection<MetaInternalRelation>;
                    if (newValue != null)
                    {
                        newValue.CollectionChanged += FixupInternalRelationsWhenDependent;
                    }
                }
            }
        }
    
        /// <summary>
        /// Elements of this entity; adding one sets its MetaEntity, whose fixup also copies
        /// EntityName onto the element.
        /// </summary>
        public virtual ICollection<MetaEntityElement> EntityElements
        {
            get
            {
                if (_entityElements == null)
                {
                    var newCollection = new FixupCollection<MetaEntityElement>();
                    newCollection.CollectionChanged += FixupEntityElements;
                    _entityElements = newCollection;
                }
                return _entityElements;
            }
            set
            {
                if (!ReferenceEquals(_entityElements, value))
                {
                    var previousValue = _entityElements as FixupCollection<MetaEntityElement>;
                    if (previousValue != null)
                    {
                        previousValue.CollectionChanged -= FixupEntityElements;
                    }
                    _entityElements = value;
                    var newValue = value as FixupCollection<MetaEntityElement>;
                    if (newValue != null)
                    {
                        newValue.CollectionChanged += FixupEntityElements;
                    }
                }
            }
        }
    
        /// <summary>
        /// Deserialization levels of this entity; adding one sets its MetaEntity, whose fixup
        /// copies EntityName onto the level.
        /// </summary>
        public virtual ICollection<MetaEntityDeserializationLevel> AvailableDeserializationsLevels
        {
            get
            {
                if (_availableDeserializationsLevels == null)
                {
                    var newCollection = new FixupCollection<MetaEntityDeserializationLevel>();
                    newCollection.CollectionChanged += FixupAvailableDeserializationsLevels;
                    _availableDeserializationsLevels = newCollection;
                }
                return _availableDeserializationsLevels;
            }
            set
            {
                if (!ReferenceEquals(_availableDeserializationsLevels, value))
                {
                    var previousValue = _availableDeserializationsLevels as FixupCollection<MetaEntityDeserializationLevel>;
                    if (previousValue != null)
                    {
                        previousValue.CollectionChanged -= FixupAvailableDeserializationsLevels;
                    }
                    _availableDeserializationsLevels = value;
                    var newValue = value as FixupCollection<MetaEntityDeserializationLevel>;
                    if (newValue != null)
                    {
                        newValue.CollectionChanged += FixupAvailableDeserializationsLevels;
                    }
                }
            }
        }
        #endregion
        #region Association Fixup
    
        /// <summary>
        /// True only while the CertainlyBizName setter is running; FixupCertainlyBizOwner reads it
        /// to tell a detach caused by a name change from a direct clear of CertainlyBizOwner.
        /// </summary>
        private bool _settingFK = false;
    
        /// <summary>
        /// Runs after CertainlyBizOwner changes, with the old owner as argument: removes this
        /// entity from the old owner's CertainlyInternalEntities, adds it to the new owner's if
        /// absent and copies the new owner's BizName into CertainlyBizName; on a direct clear it
        /// nulls the name.
        /// </summary>
        private void FixupCertainlyBizOwner(MetaBiz previousValue)
        {
            // The Contains check skips the removal when the old owner no longer lists this entity.
            if (previousValue != null && previousValue.CertainlyInternalEntities.Contains(this))
            {
                previousValue.CertainlyInternalEntities.Remove(this);
            }
    
            if (CertainlyBizOwner != null)
            {
                // If the owner's collection already holds this entity, as when the owner side
                // started the change, the check stops a second Add and a duplicate entry.
                if (!CertainlyBizOwner.CertainlyInternalEntities.Contains(this))
                {
                    CertainlyBizOwner.CertainlyInternalEntities.Add(this);
                }
                // The copy goes through the CertainlyBizName setter, which keeps the link because
                // the owner's BizName matches the value being set.
                if (CertainlyBizName != CertainlyBizOwner.BizName)
                {
                    CertainlyBizName = CertainlyBizOwner.BizName;
                }
            }
            else if (!_settingFK)
            {
                // Reached only when the owner was cleared directly, not through a name change, so
                // the stale key goes too. Example: CertainlyBizOwner = null with name "A" leaves
                // CertainlyBizName null, while CertainlyBizName = "B" leaves it "B".
                CertainlyBizName = null;
            }
        }
    
        /// <summary>
        /// Handler for BizSetWhenRoot changes: every added MetaBiz gets this entity as RootEntity,
        /// and a removed one is cleared only while it still points here. When e.NewItems or
        /// e.OldItems is null, as for a reset, that half is skipped.
        /// </summary>
        private void FixupBizSetWhenRoot(object sender, NotifyCollectionChangedEventArgs e)
        {
            if (e.NewItems != null)
            {
                foreach (MetaBiz item in e.NewItems)
                {
                    item.RootEntity = this;
                }
            }
    
            if (e.OldItems != null)
            {
                foreach (MetaBiz item in e.OldItems)
                {
                    // The reference check keeps an item that has already been given another root
                    // from being reset to null when this collection reports its removal.
                    if (ReferenceEquals(item.RootEntity, this))
                    {
                        item.RootEntity = null;
                    }
                }
            }
        }
    
        /// <summary>
        /// Same rule as FixupBizSetWhenRoot, applied to each external relation's PrincipalEntity
        /// back-reference.
        /// </summary>
        private void FixupExternalRelationsWhenPrincipal(object sender, NotifyCollectionChangedEventArgs e)
        {
            if (e.NewItems != null)
            {
                foreach (MetaExternalRelation item in e.NewItems)
                {
                    item.PrincipalEntity = this;
                }
            }
    
            if (e.OldItems != null)
            {
                foreach (MetaExternalRelation item in e.OldItems)
                {
                    if (ReferenceEquals(item.PrincipalEntity, this))
                    {
                        item.PrincipalEntity = null;
                    }
                }
            }
        }
    
        /// <summary>
        /// Same rule applied to each external relation's ExternalEntity back-reference; an entity
        /// can be principal in one list and external in the other.
        /// </summary>
        private void FixupExternalRelationsWhenExternal(object sender, NotifyCollectionChangedEventArgs e)
        {
            if (e.NewItems != null)
            {
                foreach (MetaExternalRelation item in e.NewItems)
                {
                    item.ExternalEntity = this;
                }
            }
    
            if (e.OldItems != null)
            {
                foreach (MetaExternalRelation item in e.OldItems)
                {
                    if (ReferenceEquals(item.ExternalEntity, this))
                    {
                        item.ExternalEntity = null;
                    }
                }
            }
        }
    
        /// <summary>
        /// Example: moving relation R from entity A to entity B with
        /// B.InternalRelationsWhenPrincipal.Add(R) runs this handler on B, which sets
        /// R.PrincipalEntity = B. R's fixup then removes R from A's collection, and A's handler
        /// sees that R.PrincipalEntity is B, not A, so it leaves R alone.
        /// </summary>
        private void FixupInternalRelationsWhenPrincipal(object sender, NotifyCollectionChangedEventArgs e)
        {
            if (e.NewItems != null)
            {
                foreach (MetaInternalRelation item in e.NewItems)
                {
                    item.PrincipalEntity = this;
                }
            }
    
            if (e.OldItems != null)
            {
                foreach (MetaInternalRelation item in e.OldItems)
                {
                    if (ReferenceEquals(item.PrincipalEntity, this))
                    {
                        item.PrincipalEntity = null;
                    }
                }
            }
        }
    
        /// <summary>
        /// Counterpart for the dependent side; setting DependentEntity makes the relation join this
        /// entity's InternalRelationsWhenDependent if missing and copy this entity's name into
        /// DependentEntityName.
        /// </summary>
        private void FixupInternalRelationsWhenDependent(object sender, NotifyCollectionChangedEventArgs e)
        {
            if (e.NewItems != null)
            {
                foreach (MetaInternalRelation item in e.NewItems)
                {
                    item.DependentEntity = this;
                }
            }
    
            if (e.OldItems != null)
            {
                foreach (MetaInternalRelation item in e.OldItems)
                {
                    if (ReferenceEquals(item.DependentEntity, this))
                    {
                        item.DependentEntity = null;
                    }
                }
            }
        }
    
        /// <summary>
        /// Adding an element sets its MetaEntity; the element's fixup then skips re-adding it when
        /// this collection already lists it, and copies EntityName onto it.
        /// </summary>
        private void FixupEntityElements(object sender, NotifyCollectionChangedEventArgs e)
        {
            if (e.NewItems != null)
            {
                foreach (MetaEntityElement item in e.NewItems)
                {
                    item.MetaEntity = this;
                }
            }
    
            if (e.OldItems != null)
            {
                foreach (MetaEntityElement item in e.OldItems)
                {
                    if (ReferenceEquals(item.MetaEntity, this))
                    {
                        item.MetaEntity = null;
                    }
                }
            }
        }
    
        /// <summary>
        /// Same rule for deserialization levels; a removed level keeps its EntityName, because only
        /// the reference is cleared.
        /// </summary>
        private void FixupAvailableDeserializationsLevels(object sender, NotifyCollectionChangedEventArgs e)
        {
            if (e.NewItems != null)
            {
                foreach (MetaEntityDeserializationLevel item in e.NewItems)
                {
                    item.MetaEntity = this;
                }
            }
    
            if (e.OldItems != null)
            {
                foreach (MetaEntityDeserializationLevel item in e.OldItems)
                {
                    if (ReferenceEquals(item.MetaEntity, this))
                    {
                        item.MetaEntity = null;
                    }
                }
            }
        }
        #endregion
    }
    
    /// <summary>
    /// One property of a MetaEntity, with three links: MetaEntity (many elements per entity, keyed
    /// by EntityName), MetaEntityMap (kept one-to-one in both directions) and MetaRangeValue (many
    /// elements per range, keyed by RangeName).
    /// </summary>
    public class MetaEntityElement : INamedEntity, SolraDex.AlyCE.MetaData.Descriptors.IDescriptionsId
    {
        #region Private Fields
    
        private string _entityName;
        private string _propertyName;
        private string _propertyType;
        private bool _isEntityKey;
        private int _getterModifier;
        private int _setterModifier;
        private int _numOrder;
        private bool _mandatory;
        private string _defaultValue;
        private Nullable<int> _maxLength;
        private Nullable<int> _comparableToZero;
        private Nullable<int> _stringCaseType;
        private bool _isRemoved;
        private bool _isDescription;
        private byte[] _versionTs;
        private string _rangeName;
        private Nullable<int> _allowedChars;
        private string _autoFillChar;
        private Nullable<int> _autoTrimMode;
        private Nullable<int> _concurencyStrategy;
        private Nullable<int> _currencyLink;
        private string _entityCurrencyPath;
        private string _minValue;
        private string _maxValue;
        private Nullable<int> _scale;
        private int _gEType;
        private Nullable<long> _descriptionId;
        private Nullable<long> _shortDescriptionId;
        private Nullable<long> _infoLineId;
        private MetaEntity _metaEntity;
        private MetaEntityMap _metaEntityMap;
        private MetaRangeValue _metaRangeValue;
    
        #endregion
        #region IssueDescription Members
    
        /// <summary>
        /// Computed from PropertyName on each read; null until a property name is set.
        /// </summary>
        public string DefaultDescription
        {
            get
            {
                return PropertyName;
            }
        }
        #endregion
        #region Primitive Properties
        /// <summary>
        /// Key of the MetaEntity link: a value that differs from the linked entity's EntityName
        /// detaches the element from that entity's EntityElements before the name is stored. Unlike
        /// RangeName, clearing MetaEntity directly does not null this name, so a detached element
        /// keeps the last name stored.
        /// </summary>
        public virtual string EntityName
        {
            get
            {
                return _entityName;
            }
            set
            {
                try
                {
                    _settingFK = true;
                    if (_entityName != value)
                    {
                        // Example: element linked to entity "Order" and set to "Invoice":
                        // MetaEntity becomes null, the element leaves Order.EntityElements, and
                        // EntityName ends as "Invoice".
                        if (this.MetaEntity != null && this.MetaEntity.EntityName != value)
                        {
                            this.MetaEntity = null;
                        }
                        _entityName = value;
                    }
                }
                finally
                {
                    _settingFK = false;
                }
            }
        }
    
        public virtual string PropertyName
        {
            get
            {
                return _propertyName;
            }
            set
            {
                _propertyName = value;
            }
        }
    
        public virtual string PropertyType
        {
            get
            {
                return _propertyType;
            }
            set
            {
                _propertyType = value;
            }
        }
    
        public virtual bool IsEntityKey
        {
            get
            {
                return _isEntityKey;
            }
            set
            {
                _isEntityKey = value;
            }
        }
    
        public virtual int GetterModifier
        {
            get
            {
                return _getterModifier;
            }
            set
            {
                _getterModifier = value;
            }
        }
    
        public virtual int SetterModifier
        {
            get
            {
                return _setterModifier;
            }
            set
            {
                _setterModifier = value;
            }
        }
    
        public virtual int NumOrder
        {
            get
            {
                return _numOrder;
            }
            set
            {
                _numOrder = value;
            }
        }
    
        public virtual bool Mandatory
        {
            get
            {
                return _mandatory;
            }
            set
            {
                _mandatory = value;
            }
        }
    
        public virtual string DefaultValue
        {
            get
            {
                return _defaultValue;
            }
            set
            {
                _defaultValue = value;
            }
        }
    
        public virtual Nullable<int> MaxLength
        {
            get
            {
                return _maxLength;
            }
            set
            {
                _maxLength = value;
            }
        }
    
        public virtual Nullable<int> ComparableToZero
        {
            get
            {
                return _comparableToZero;
            }
            set
            {
                _comparableToZero = value;
            }
        }
    
        public virtual Nullable<int> StringCaseType
        {
            get
            {
                return _stringCaseType;
            }
            set
            {
                _stringCaseType = value;
            }
        }
    
        public virtual bool IsRemoved
        {
            get
            {
                return _isRemoved;
            }
            set
            {
                _isRemoved = value;
            }
        }
    
        public virtual bool IsDescription
        {
            get
            {
                return _isDescription;
            }
            set
            {
                _isDescription = value;
            }
        }
    
        /// <summary>
        /// Stores the given array reference, not a copy, so later changes to the array's contents
        /// show through this property.
        /// </summary>
        public virtual byte[] VersionTs
        {
            get
            {
                return _versionTs;
            }
            set
            {
                _versionTs = value;
            }
        }
    
        /// <summary>
        /// Key of the MetaRangeValue link, same rule as EntityName: a different name drops the
        /// range link, and _settingFK stops FixupMetaRangeValue from nulling the name that is being
        /// set here.
        /// </summary>
        public virtual string RangeName
        {
            get
            {
                return _rangeName;
            }
            set
            {
                try
                {
                    _settingFK = true;
                    if (_rangeName != value)
                    {
                        if (this.MetaRangeValue != null && this.MetaRangeValue.RangeName != value)
                        {
                            this.MetaRangeValue = null;
                        }
                        _rangeName = value;
                    }
                }
                finally
                {
                    _settingFK = false;
                }
            }
        }
    
        public virtual Nullable<int> AllowedChars
        {
            get
            {
                return _allowedChars;
            }
            set
            {
                _allowedChars = value;
            }
        }
    
        public virtual string AutoFillChar
        {
            get
            {
                return _autoFillChar;
            }
            set
            {
                _autoFillChar = value;
            }
        }
    
        public virtual Nullable<int> AutoTrimMode
        {
            get
            {
                return _autoTrimMode;
            }
            set
            {
                _autoTrimMode = value;
            }
        }
    
        public virtual Nullable<int> ConcurencyStrategy
        {
            get
            {
                return _concurencyStrategy;
            }
            set
            {
                _concurencyStrategy = value;
            }
        }
    
        public virtual Nullable<int> CurrencyLink
        {
            get
            {
                return _currencyLink;
            }
            set
            {
                _currencyLink = value;
            }
        }
    
        public virtual string EntityCurrencyPath
        {
            get
            {
                return _entityCurrencyPath;
            }
            set
            {
                _entityCurrencyPath = value;
            }
        }
    
        public virtual string MinValue
        {
            get
            {
                return _minValue;
            }
            set
            {
                _minValue = value;
            }
        }
    
        public virtual string MaxValue
        {
            get
            {
                return _maxValue;
            }
            set
            {
                _maxValue = value;
            }
        }
    
        public virtual Nullable<int> Scale
        {
            get
            {
                return _scale;
            }
            set
            {
                _scale = value;
            }
        }
    
        public virtual int GEType
        {
            get
            {
                return _gEType;
            }
            set
            {
                _gEType = value;
            }
        }
    
        public virtual Nullable<long> DescriptionId
        {
            get
            {
                return _descriptionId;
            }
            set
            {
                _descriptionId = value;
            }
        }
    
        public virtual Nullable<long> ShortDescriptionId
        {
            get
            {
                return _shortDescriptionId;
            }
            set
            {
                _shortDescriptionId = value;
            }
        }
    
        public virtual Nullable<long> InfoLineId
        {
            get
            {
                return _infoLineId;
            }
            set
            {
                _infoLineId = value;
            }
        }
        #endregion
        #region Navigation Properties
    
        /// <summary>
        /// Link to the owning entity; the field is set before FixupMetaEntity runs, which moves
        /// this element between the old and new entity's EntityElements.
        /// </summary>
        public virtual MetaEntity MetaEntity
        {
            get
            {
                return _metaEntity;
            }
            set
            {
                if (!ReferenceEquals(_metaEntity, value))
                {
                    var previousValue = _metaEntity;
                    _metaEntity = value;
                    FixupMetaEntity(previousValue);
                }
            }
        }
    
        /// <summary>
        /// One-to-one link to the map; FixupMetaEntityMap clears the old map's pointer to this
        /// element and points the new map here.
        /// </summary>
        public virtual MetaEntityMap MetaEntityMap
        {
            get
            {
                return _metaEntityMap;
            }
            set
            {
                if (!ReferenceEquals(_metaEntityMap, value))
                {
                    var previousValue = _metaEntityMap;
                    _metaEntityMap = value;
                    FixupMetaEntityMap(previousValue);
                }
            }
        }
    
        /// <summary>
        /// Link to the range; the range side keeps its elements in a collection named
        /// MetaEntityElement.
        /// </summary>
        public virtual MetaRangeValue MetaRangeValue
        {
            get
            {
                return _metaRangeValue;
            }
            set
            {
                if (!ReferenceEquals(_metaRangeValue, value))
                {
                    var previousValue = _metaRangeValue;
                    _metaRangeValue = value;
                    FixupMetaRangeValue(previousValue);
                }
            }
        }
        #endregion
        #region Association Fixup
    
        /// <summary>
        /// Set only inside the EntityName and RangeName setters; FixupMetaRangeValue reads it to
        /// keep RangeName when a rename is what dropped the range link.
        /// </summary>
        private bool _settingFK = false;
    
        /// <summary>
        /// Removes this element from the previous entity's EntityElements, adds it to the new one's
        /// if missing and copies the entity's name; when MetaEntity becomes null it only detaches.
        /// </summary>
        private void FixupMetaEntity(MetaEntity previousValue)
        {
            // Removing raises the old entity's FixupEntityElements, which leaves this element
            // alone because its MetaEntity already points elsewhere or is null.
            if (previousValue != null && previousValue.EntityElements.Contains(this))
            {
                previousValue.EntityElements.Remove(this);
            }
    
            if (this.MetaEntity != null)
            {
                if (!this.MetaEntity.EntityElements.Contains(this))
                {
                    this.MetaEntity.EntityElements.Add(this);
                }
                // Copies through the EntityName setter, which keeps the link because the names now
                // match.
                if (EntityName != this.MetaEntity.EntityName)
                {
                    EntityName = this.MetaEntity.EntityName;
                }
            }
        }
    
        /// <summary>
        /// Keeps the map link one-to-one: the old map is cleared only while it still points to this
        /// element, then the new map is pointed here. The map's setter calls back into this
        /// element's MetaEntityMap setter, which stops because it already holds that map. If the
        /// new map belonged to another element, that element's MetaEntityMap is cleared along the
        /// way.
        /// </summary>
        private void FixupMetaEntityMap(MetaEntityMap previousValue)
        {
            if (previousValue != null && ReferenceEquals(previousValue.MetaEntityElement, this))
            {
                // Goes through the map's setter, whose own fixup finds that this element no longer
                // points at the map and stops there.
                previousValue.MetaEntityElement = null;
            }
    
            if (this.MetaEntityMap != null)
            {
                // The map's fixup also copies this element's EntityName and PropertyName into the
                // map; this side copies no names.
                this.MetaEntityMap.MetaEntityElement = this;
            }
        }
    
        /// <summary>
        /// Same steps as FixupMetaEntity against the range's MetaEntityElement collection, copying
        /// RangeName; when the range is cleared directly, with _settingFK false, RangeName is set
        /// to null as well.
        /// </summary>
        private void FixupMetaRangeValue(MetaRangeValue previousValue)
        {
            if (previousValue != null && previousValue.MetaEntityElement.Contains(this))
            {
                previousValue.MetaEntityElement.Remove(this);
            }
    
            if (this.MetaRangeValue != null)
            {
                if (!this.MetaRangeValue.MetaEntityElement.Contains(this))
                {
                    this.MetaRangeValue.MetaEntityElement.Add(this);
                }
                if (RangeName != this.MetaRangeValue.RangeName)
                {
                    RangeName = this.MetaRangeValue.RangeName;
                }
            }
            else if (!_settingFK)
            {
                // Example: MetaRangeValue = null on an element with RangeName "R" leaves RangeName
                // null, while RangeName = "S" leaves "S" with the range link dropped.
                RangeName = null;
            }
        }
        #endregion
    }
    
    /// <summary>
    /// Storage mapping for one element, linked one-to-one to a MetaEntityElement and keyed by the
    /// pair EntityName and PropertyName; changing either half to a value that differs from the
    /// element's drops the link.
    /// </summary>
    public class MetaEntityMap : INamedEntity
    {
        #region Private Fields
    
        private string _entityName;
        private string _propertyName;
        private string _tableName;
        private string _fieldName;
        private bool _isRemoved;
        private Nullable<bool> _primaryKey;
        private Nullable<bool> _allowNull;
        private string _typeName;
        private byte[] _versionTs;
        private int _fieldStoreType;
        private MetaEntityElement _metaEntityElement;
    
        #endregion
        #region Primitive Properties
        /// <summary>
        /// No _settingFK guard is needed here: FixupMetaEntityElement never touches the names on a
        /// detach, so the new value is simply stored after the link is dropped.
        /// </summary>
        public virtual string EntityName
        {
            get
            {
                return _entityName;
            }
            set
            {
                if (_entityName != value)
                {
                    if (MetaEntityElement != null && MetaEntityElement.EntityName != value)
                    {
                        MetaEntityElement = null;
                    }
                    _entityName = value;
                }
            }
        }
    
        /// <summary>
        /// Second half of the key; the link survives only while both EntityName and PropertyName
        /// equal the element's.
        /// </summary>
        public virtual string PropertyName
        {
            get
            {
                return _propertyName;
            }
            set
            {
                if (_propertyName != value)
                {
                    if (MetaEntityElement != null && MetaEntityElement.PropertyName != value)
                    {
                        MetaEntityElement = null;
                    }
                    _propertyName = value;
                }
            }
        }
    
        public virtual string TableName
        {
            get
            {
                return _tableName;
            }
            set
            {
                _tableName = value;
            }
        }
    
        public virtual string FieldName
        {
            get
            {
                return _fieldName;
            }
            set
            {
                _fieldName = value;
            }
        }
    
        public virtual bool IsRemoved
        {
            get
            {
                return _isRemoved;
            }
            set
            {
                _isRemoved = value;
            }
        }
    
        public virtual Nullable<bool> PrimaryKey
        {
            get
            {
                return _primaryKey;
            }
            set
            {
                _primaryKey = value;
            }
        }
    
        public virtual Nullable<bool> AllowNull
        {
            get
            {
                return _allowNull;
            }
            set
            {
                _allowNull = value;
            }
        }
    
        public virtual string TypeName
        {
            get
            {
                return _typeName;
            }
            set
            {
                _typeName = value;
            }
        }
    
        public virtual byte[] VersionTs
        {
            get
            {
                return _versionTs;
            }
            set
            {
                _versionTs = value;
            }
        }
    
        public virtual int FieldStoreType
        {
            get
            {
                return _fieldStoreType;
            }
            set
            {
                _fieldStoreType = value;
            }
        }
        #endregion
        #region Navigation Properties
    
        /// <summary>
        /// Only navigation property of the map; the element side holds the matching MetaEntityMap
        /// reference, and FixupMetaEntityElement keeps the two pointing at each other.
        /// </summary>
        public virtual MetaEntityElement MetaEntityElement
        {
            get
            {
                return _metaEntityElement;
            }
            set
            {
                if (!ReferenceEquals(_metaEntityElement, value))
                {
                    var previousValue = _metaEntityElement;
                    _metaEntityElement = value;
                    FixupMetaEntityElement(previousValue);
                }
            }
        }
        #endregion
        #region Association Fixup
    
        /// <summary>
        /// Clears the old element's MetaEntityMap when it still points here, then points the new
        /// element at this map and copies its EntityName and PropertyName. Example: map (Order,
        /// Total) linked to element (Order, Amount): EntityName already matches and is left, and
        /// PropertyName becomes Amount.
        /// </summary>
        private void FixupMetaEntityElement(MetaEntityElement previousValue)
        {
            if (previousValue != null && ReferenceEquals(previousValue.MetaEntityMap, this))
            {
                previousValue.MetaEntityMap = null;
            }
    
            if (this.MetaEntityElement != null)
            {
                // The element's setter calls back into this map's MetaEntityElement setter, which
                // stops at its reference check; if the element had another map, that map is
                // cleared first.
                this.MetaEntityElement.MetaEntityMap = this;
                // EntityName is copied before PropertyName; each setter compares only its own half
                // with the element, so neither copy drops the link.
                if (EntityName != this.MetaEntityElement.EntityName)
                {
                    EntityName = this.MetaEntityElement.EntityName;
                }
                if (PropertyName != this.MetaEntityElement.PropertyName)
                {
                    PropertyName = this.MetaEntityElement.PropertyName;
                }
            }
        }
        #endregion
    }
    
    /// <summary>
    /// Named deserialization level attached to one MetaEntity and keyed by EntityName, following
    /// the same link rules as MetaEntityElement.MetaEntity.
    /// </summary>
    public class MetaEntityDeserializationLevel : INamedEntity
    {
        #region Private Fields
    
        private string _entityName;
        private string _deserializationName;
        private string _deserializationLevel;
        private byte[] _versionTs;
        private bool _isRemoved;
        private MetaEntity _metaEntity;
    
        #endregion
        #region Primitive Properties
        /// <summary>
        /// A name that differs from the linked entity's detaches the level from that entity's
        /// AvailableDeserializationsLevels; the new name is kept, because the fixup never clears
        /// it.
        /// </summary>
        public virtual string EntityName
        {
            get
            {
                return _entityName;
            }
            set
            {
                if (_entityName != value)
                {
                    if (MetaEntity != null && MetaEntity.EntityName != value)
                    {
                        MetaEntity = null;
                    }
                    _entityName = value;
                }
            }
        }
    
        public virtual string DeserializationName
        {
            get
            {
                return _deserializationName;
            }
            set
            {
                _deserializationName = value;
            }
        }
    
        public virtual string DeserializationLevel
        {
            get
            {
                return _deserializationLevel;
            }
            set
            {
                _deserializationLevel = value;
            }
        }
    
        public virtual byte[] VersionTs
        {
            get
            {
                return _versionTs;
            }
            set
            {
                _versionTs = value;
            }
        }
    
        public virtual bool IsRemoved
        {
            get
            {
                return _isRemoved;
            }
            set
            {
                _isRemoved = value;
            }
        }
        #endregion
        #region Navigation Properties
    
        public virtual MetaEntity MetaEntity
        {
            get
            {
                return _metaEntity;
            }
            set
            {
                if (!ReferenceEquals(_metaEntity, value))
                {
                    var previousValue = _metaEntity;
                    _metaEntity = value;
                    FixupMetaEntity(previousValue);
                }
            }
        }
        #endregion
        #region Association Fixup
    
        /// <summary>
        /// Moves this level from the old entity's AvailableDeserializationsLevels to the new one's,
        /// skips the Add when the level is already listed, and copies the entity's name.
        /// </summary>
        private void FixupMetaEntity(MetaEntity previousValue)
        {
            if (previousValue != null && previousValue.AvailableDeserializationsLevels.Contains(this))
            {
                previousValue.AvailableDeserializationsLevels.Remove(this);
            }
    
            if (this.MetaEntity != null)
            {
                if (!this.MetaEntity.AvailableDeserializationsLevels.Contains(this))
                {
                    this.MetaEntity.AvailableDeserializationsLevels.Add(this);
                }
                if (EntityName != this.MetaEntity.EntityName)
                {
                    EntityName = this.MetaEntity.EntityName;
                }
            }
        }
        #endregion
    }
    
    /// <summary>
    /// Relation between two MetaEntity objects, with each end tracked twice: by name
    /// (PrincipalEntityName, DependentEntityName) and by reference (PrincipalEntity,
    /// DependentEntity). It also holds a collection of MetaInternalRelationProperty items whose
    /// back-reference it maintains.
    /// </summary>
    public class MetaInternalRelation : SolraDex.AlyCE.MetaData.Descriptors.IDescriptionsId
    {
        #region Private Fields
    
        private string _principalEntityName;
        private string _dependentEntityName;
        private string _principalMultiplicity;
        private string _dependentMultiplicity;
        private string _principalNavigationPropertyName;
        private bool _isRemoved;
        private string _parentNavigationPropertyName;
        private bool _isFreeExtension;
        private string _internalRelationName;
        private byte[] _versionTs;
        private bool _excludeForeignKeyOnEntity;
        private int _principalNavigationPropertyGetterModifier;
        private int _principalNavigationPropertySetterModifier;
        private int _parentNavigationPropertySetterModifier;
        private int _parentNavigationPropertyGetterModifier;
        private Nullable<long> _descriptionId;
        private Nullable<long> _shortDescriptionId;
        private Nullable<long> _infoLineId;
        private MetaEntity _principalEntity;
        private MetaEntity _dependentEntity;
        private ICollection<MetaInternalRelationProperty> _relationProperties;
    
        #endregion
        #region IssueDescription Members
    
        /// <summary>
        /// Computed from InternalRelationName on each read; null until that name is set.
        /// </summary>
        public string DefaultDescription
        {
            get
            {
                return InternalRelationName;
            }
        }
        #endregion
        #region Primitive Properties
        /// <summary>
        /// Key of PrincipalEntity: a differing name detaches the relation from that entity's
        /// InternalRelationsWhenPrincipal, then the name is stored; the name is not nulled when the
        /// entity is cleared directly.
        /// </summary>
        public virtual string PrincipalEntityName
        {
            get
            {
                return _principalEntityName;
            }
            set
            {
                if (_principalEntityName != value)
                {
                    if (PrincipalEntity != null && PrincipalEntity.EntityName != value)
                    {
                        PrincipalEntity = null;
                    }
                    _principalEntityName = value;
                }
            }
        }
    
        /// <summary>
        /// Same rule for the dependent end, against the linked entity's
        /// InternalRelationsWhenDependent.
        /// </summary>
        public virtual string DependentEntityName
        {
            get
            {
                return _dependentEntityName;
            }
            set
            {
                if (_dependentEntityName != value)
                {
                    if (DependentEntity != null && DependentEntity.EntityName != value)
                    {
                        DependentEntity = null;
                    }
                    _dependentEntityName = value;
                }
            }
        }
    
        public virtual string PrincipalMultiplicity
        {
            get
            {
                return _principalMultiplicity;
            }
            set
            {
                _principalMultiplicity = value;
            }
        }
    
        public virtual string DependentMultiplicity
        {
            get
            {
                return _dependentMultiplicity;
            }
            set
            {
                _dependentMultiplicity = value;
            }
        }
    
        public virtual string PrincipalNavigationPropertyName
        {
            get
            {
                return _principalNavigationPropertyName;
            }
            set
            {
                _principalNavigationPropertyName = value;
            }
        }
    
        public virtual bool IsRemoved
        {
            get
            {
                return _isRemoved;
            }
            set
            {
                _isRemoved = value;
            }
        }
    
        public virtual string ParentNavigationPropertyName
        {
            get
            {
                return _parentNavigationPropertyName;
            }
            set
            {
                _parentNavigationPropertyName = value;
            }
        }
    
        public virtual bool IsFreeExtension
        {
            get
            {
                return _isFreeExtension;
            }
            set
            {
                _isFreeExtension = value;
            }
        }
    
        public virtual string InternalRelationName
        {
            get
            {
                return _internalRelationName;
            }
            set
            {
                _internalRelationName = value;
            }
        }
    
        public virtual byte[] VersionTs
        {
            get
            {
                return _versionTs;
            }
            set
            {
                _versionTs = value;
            }
        }
    
        public virtual bool ExcludeForeignKeyOnEntity
        {
            get
            {
                return _excludeForeignKeyOnEntity;
            }
            set
            {
                _excludeForeignKeyOnEntity = value;
            }
        }
    
        public virtual int PrincipalNavigationPropertyGetterModifier
        {
            get
            {
                return _principalNavigationPropertyGetterModifier;
            }
            set
            {
                _principalNavigationPropertyGetterModifier = value;
            }
        }
    
        public virtual int PrincipalNavigationPropertySetterModifier
        {
            get
            {
                return _principalNavigationPropertySetterModifier;
            }
            set
            {
                _principalNavigationPropertySetterModifier = value;
            }
        }
    
        public virtual int ParentNavigationPropertySetterModifier
        {
            get
            {
                return _parentNavigationPropertySetterModifier;
            }
            set
            {
                _parentNavigationPropertySetterModifier = value;
            }
        }
    
        public virtual int ParentNavigationPropertyGetterModifier
        {
            get
            {
                return _parentNavigationPropertyGetterModifier;
            }
            set
            {
                _parentNavigationPropertyGetterModifier = value;
            }
        }
    
        public virtual Nullable<long> DescriptionId
        {
            get
            {
                return _descriptionId;
            }
            set
            {
                _descriptionId = value;
            }
        }
    
        public virtual Nullable<long> ShortDescriptionId
        {
            get
            {
                return _shortDescriptionId;
            }
            set
            {
                _shortDescriptionId = value;
            }
        }
    
        public virtual Nullable<long> InfoLineId
        {
            get
            {
                return _infoLineId;
            }
            set
            {
                _infoLineId = value;
            }
        }
        #endregion
        #region Navigation Properties
    
        /// <summary>
        /// Principal end; the two ends use separate collections on MetaEntity, so one entity can be
        /// both principal and dependent, even of the same relation.
        /// </summary>
        public virtual MetaEntity PrincipalEntity
        {
            get
            {
                return _principalEntity;
            }
            set
            {
                if (!ReferenceEquals(_principalEntity, value))
                {
                    var previousValue = _principalEntity;
                    _principalEntity = value;
                    FixupPrincipalEntity(previousValue);
                }
            }
        }
    
        /// <summary>
        /// Dependent end; the field is stored before FixupDependentEntity runs, so the fixup sees
        /// the new entity through the property.
        /// </summary>
        public virtual MetaEntity DependentEntity
        {
            get
            {
                return _dependentEntity;
            }
            set
            {
                if (!ReferenceEquals(_dependentEntity, value))
                {
                    var previousValue = _dependentEntity;
                    _dependentEntity = value;
                    FixupDependentEntity(previousValue);
                }
            }
        }
    
        /// <summary>
        /// Lazy FixupCollection like the MetaEntity collections; each added property gets
        /// MetaInternalRelation set to this relation, and a plain ICollection assigned here gets no
        /// handler.
        /// </summary>
        public virtual ICollection<MetaInternalRelationProperty> RelationProperties
        {
            get
            {
                if (_relationProperties == null)
                {
                    var newCollection = new FixupCollection<MetaInternalRelationProperty>();
                    newCollection.CollectionChanged += FixupRelationProperties;
                    _relationProperties = newCollection;
                }
                return _relationProperties;
            }
            set
            {
                if (!ReferenceEquals(_relationProperties, value))
                {
                    var previousValue = _relationProperties as FixupCollection<MetaInternalRelationProperty>;
                    if (previousValue != null)
                    {
                        previousValue.CollectionChanged -= FixupRelationProperties;
                    }
                    _relationProperties = value;
                    var newValue = value as FixupCollection<MetaInternalRelationProperty>;
                    if (newValue != null)
                    {
                        newValue.CollectionChanged += FixupRelationProperties;
                    }
                }
            }
        }
        #endregion
        #region Association Fixup
    
        /// <summary>
        /// Moves this relation between the InternalRelationsWhenPrincipal collections of the old
        /// and new principal and copies the principal's EntityName into PrincipalEntityName; a
        /// cleared principal leaves the name as it was.
        /// </summary>
        private void FixupPrincipalEntity(MetaEntity previousValue)
        {
            if (previousValue != null && previousValue.InternalRelationsWhenPrincipal.Contains(this))
            {
                previousValue.InternalRelationsWhenPrincipal.Remove(this);
            }
    
            if (PrincipalEntity != null)
            {
                if (!PrincipalEntity.InternalRelationsWhenPrincipal.Contains(this))
                {
                    PrincipalEntity.InternalRelationsWhenPrincipal.Add(this);
                }
                if (PrincipalEntityName != PrincipalEntity.EntityName)
                {
                    PrincipalEntityName = PrincipalEntity.EntityName;
                }
            }
        }
    
        /// <summary>
        /// Same moves for the dependent side: removes from the old entity's
        /// InternalRelationsWhenDependent, adds to the new one's if missing, and copies its name
        /// into DependentEntityName.
        /// </summary>
        private void FixupDependentEntity(MetaEntity previousValue)
        {
            if (previousValue != null && previousValue.InternalRelationsWhenDependent.Contains(this))
            {
                previousValue.InternalRelationsWhenDependent.Remove(this);
            }
    
            if (DependentEntity != null)
            {
                if (!DependentEntity.InternalRelationsWhenDependent.Contains(this))
                {
                    DependentEntity.InternalRelationsWhenDependent.Add(this);
                }
                if (DependentEntityName != DependentEntity.EntityName)
                {
                    DependentEntityName = DependentEntity.EntityName;
                }
            }
        }
    
        /// <summary>
        /// Added properties point back to this relation, and removed ones are cleared only while
        /// they still point here, so a property moved to another relation keeps its new owner.
        /// </summary>
        private void FixupRelationProperties(object sender, NotifyCollectionChangedEventArgs e)
        {
            if (e.NewItems != null)
            {
                foreach (MetaInternalRelationProperty item in e.NewItems)
                {
                    item.MetaInternalRelation = this;
                }
            }
    
            if (e.OldItems != null)
            {
                foreach (MetaInternalRelationProperty item in e.OldItems)
                {
                    if (ReferenceEquals(item.MetaInternalRelation, this))
                    {
                        item.MetaInternalRelation = null;
                    }
                }
            }
        }
        #endregion
    }
    
}
#pragma warning restore 1591
