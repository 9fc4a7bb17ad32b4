/*
 * Describes an external relation between a principal and an external MetaEntity, with an optional
 * MetaBiz handler, a related deserialization level and a set of property pairs. Each reference
 * property has a name key beside it; setting the reference runs a fixup that updates the inverse
 * collection on the entity or biz and copies the name into the key, and setting a key that no
 * longer matches the reference drops it. RelatedDLevel carries two keys, ExternalEntityName and
 * DeserializationName, and is not added to any inverse collection. The _settingFK flag, raised
 * while a key setter runs, stops fixups from clearing a key that is being assigned.
 */
using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.Linq;
using SolraDex.AlyCE.MetaData.Descriptors;

namespace SolraDex.AlyCE.MetaData
{
    public class MetaExternalRelation : IDescriptionsId
    {
        private string _principalEntityName;
    
        private string _externalEntityName;
    
        /// <summary>
        /// Default description for IDescriptionsId is the relation name.
        /// </summary>
        public string DefaultDescription
        {
            get { return ExternalRelationName; }
        }
    
        /// <summary>
        /// A name that differs from PrincipalEntity's EntityName detaches PrincipalEntity;
        /// FixupPrincipalEntity has no null branch, so the new name is stored as given.
        /// </summary>
        public virtual string PrincipalEntityName
        {
            get { return _principalEntityName; }
            set
            {
                try
                {
                    _settingFK = true;
                    if (_principalEntityName != value)
                    {
                        if (PrincipalEntity != null && PrincipalEntity.EntityName != value)
                        {
                            PrincipalEntity = null;
                        }
                        _principalEntityName = value;
                    }
                }
                finally
                {
                    _settingFK = false;
                }
            }
        }
    
        /// <summary>
        /// ExternalEntityName is a key for two references: a mismatch with ExternalEntity's
        /// EntityName drops ExternalEntity, and a mismatch with RelatedDLevel's EntityName drops
        /// RelatedDLevel. The level is cleared through the field and FixupRelatedDLevel with
        /// skipKeys, so DeserializationName keeps its value.
        /// </summary>
        public virtual string ExternalEntityName
        {
            get { return _externalEntityName; }
            set
            {
                try
                {
                    _settingFK = true;
                    if (_externalEntityName != value)
                    {
                        if (ExternalEntity != null && ExternalEntity.EntityName != value)
                        {
                            ExternalEntity = null;
                        }
                        if (RelatedDLevel != null && RelatedDLevel.EntityName != value)
                        {
                            var previousValue = _relatedDLevel;
                            _relatedDLevel = null;
                            FixupRelatedDLevel(previousValue, skipKeys: true);
                        }
                        _externalEntityName = value;
                    }
                }
                finally
                {
                    _settingFK = false;
                }
            }
        }
    
        public virtual string ExternalRelationName { get; set; }
    
        public virtual string PrincipalNavigationPropertyName { get; set; }
    
        public virtual string Multiplicity { get; set; }
    
        public virtual bool IsRemoved { get; set; }
    
        private string _externalBizHandlerName;
    
        /// <summary>
        /// A name differing from ExternalBizHandler's BizName detaches the handler, and _settingFK
        /// keeps FixupExternalBizHandler from setting this name to null before the new one is
        /// stored.
        /// </summary>
        public virtual string ExternalBizHandlerName
        {
            get { return _externalBizHandlerName; }
            set
            {
                try
                {
                    _settingFK = true;
                    if (_externalBizHandlerName != value)
                    {
                        if (ExternalBizHandler != null && ExternalBizHandler.BizName != value)
                        {
                            ExternalBizHandler = null;
                        }
                        _externalBizHandlerName = value;
                    }
                }
                finally
                {
                    _settingFK = false;
                }
            }
        }
    
        public virtual bool IsTyped { get; set; }
    
        public virtual bool IsFreeExtension { get; set; }
    
        public virtual byte[] VersionTs { get; set; }
    
        public virtual int ExternalNavigationPropertyGetterModifier { get; set; }
    
        public virtual int ExternalNavigationPropertySetterModifier { get; set; }
    
        private string _deserializationName;
    
        /// <summary>
        /// A value differing from RelatedDLevel's DeserializationName detaches the level without
        /// touching ExternalEntityName, then stores the value.
        /// </summary>
        public virtual string DeserializationName
        {
            get { return _deserializationName; }
            set
            {
                try
                {
                    _settingFK = true;
                    if (_deserializationName != value)
                    {
                        if (RelatedDLevel != null && RelatedDLevel.DeserializationName != value)
                        {
                            var previousValue = _relatedDLevel;
                            _relatedDLevel = null;
                            FixupRelatedDLevel(previousValue, skipKeys: true);
                        }
                        _deserializationName = value;
                    }
                }
                finally
                {
                    _settingFK = false;
                }
            }
        }
    
        public virtual string TypeName { get; set; }
    
        public virtual Nullable<bool> ExternalNotDBMapped { get; set; }
    
        public virtual Nullable<long> DescriptionId { get; set; }
    
        public virtual Nullable<long> ShortDescriptionId { get; set; }
    
        public virtual Nullable<long> InfoLineId { get; set; }
    
        public virtual MetaEntity PrincipalEntity
        {
            get { return _principalEntity; }
            set
            {
                if (_principalEntity != value)
                {
                    var previousValue = _principalEntity;
                    _principalEntity = value;
                    FixupPrincipalEntity(previousValue);
                }
            }
        }
    
        public virtual MetaEntity ExternalEntity
        {
            get { return _externalEntity; }
            set
            {
                if (_externalEntity != value)
                {
                    var previousValue = _externalEntity;
                    _externalEntity = value;
                    FixupExternalEntity(previousValue);
                }
            }
        }
    
        /// <summary>
        /// Adding a property sets its MetaExternalRelation to this, whose fixup copies
        /// PrincipalEntityName, ExternalEntityName and ExternalRelationName from this relation into
        /// it.
        /// </summary>
        public virtual ICollection<MetaExternalRelationProperty> RelationProperties
        {
            get
            {
                if (_relationProperties == null)
                {
                    var newCollection = new FixupCollection<MetaExternalRelationProperty>();
                    newCollection.CollectionChanged += FixupRelationProperties;
                    _relationProperties = newCollection;
                }
                return _relationProperties;
            }
            set
            {
                if (!ReferenceEquals(_relationProperties, value))
                {
                    var previousValue = _relationProperties as FixupCollection<MetaExternalRelationProperty>;
                    if (previousValue != null)
                    {
                        previousValue.CollectionChanged -= FixupRelationProperties;
                    }
                    _relationProperties = value;
                    var newValue = value as FixupCollection<MetaExternalRelationProperty>;
                    if (newValue != null)
                    {
                        newValue.CollectionChanged += FixupRelationProperties;
                    }
                }
            }
        }
    
        /// <summary>
        /// Setting a handler adds this relation to its ExternalRelationsWhenCertainlyHandler; that
        /// add fires MetaBiz's handler, which sets ExternalBizHandler back to the same object and
        /// stops on the equality check.
        /// </summary>
        public virtual MetaBiz ExternalBizHandler
        {
            get { return _externalBizHandler; }
            set
            {
                if (_externalBizHandler != value)
                {
                    var previousValue = _externalBizHandler;
                    _externalBizHandler = value;
                    FixupExternalBizHandler(previousValue);
                }
            }
        }
    
        /// <summary>
        /// The fixup runs with skipKeys false, so assigning null here from outside a key setter
        /// also sets DeserializationName to null.
        /// </summary>
        public virtual MetaEntityDeserializationLevel RelatedDLevel
        {
            get { return _relatedDLevel; }
            set
            {
                if (_relatedDLevel != value)
                {
                    var previousValue = _relatedDLevel;
                    _relatedDLevel = value;
                    FixupRelatedDLevel(previousValue);
                }
            }
        }
    
        #region Fixup
    
        private MetaEntity _principalEntity;
    
        /// <summary>
        /// Removes this from the old principal's ExternalRelationsWhenPrincipal, adds it to the new
        /// one and copies EntityName into PrincipalEntityName; setting null leaves the name.
        /// </summary>
        private void FixupPrincipalEntity(MetaEntity previousValue)
        {
            if (previousValue != null && previousValue.ExternalRelationsWhenPrincipal.Contains(this))
            {
                previousValue.ExternalRelationsWhenPrincipal.Remove(this);
            }
    
            if (PrincipalEntity != null)
            {
                if (!PrincipalEntity.ExternalRelationsWhenPrincipal.Contains(this))
                {
                    PrincipalEntity.ExternalRelationsWhenPrincipal.Add(this);
                }
                if (PrincipalEntityName != PrincipalEntity.EntityName)
                {
                    PrincipalEntityName = PrincipalEntity.EntityName;
                }
            }
        }
    
        private MetaEntity _externalEntity;
    
        private void FixupExternalEntity(MetaEntity previousValue)
        {
            if (previousValue != null && previousValue.ExternalRelationsWhenExternal.Contains(this))
            {
                previousValue.ExternalRelationsWhenExternal.Remove(this);
            }
    
            if (ExternalEntity != null)
            {
                if (!ExternalEntity.ExternalRelationsWhenExternal.Contains(this))
                {
                    ExternalEntity.ExternalRelationsWhenExternal.Add(this);
                }
                if (ExternalEntityName != ExternalEntity.EntityName)
                {
                    ExternalEntityName = ExternalEntity.EntityName;
                }
            }
        }
    
        private ICollection<MetaExternalRelationProperty> _relationProperties;
    
        /// <summary>
        /// Removed properties are unlinked only when they still point here, so a property moved to
        /// another relation keeps its new link.
        /// </summary>
        private void FixupRelationProperties(object sender, NotifyCollectionChangedEventArgs e)
        {
            if (e.NewItems != null)
            {
                foreach (MetaExternalRelationProperty item in e.NewItems)
                {
                    item.MetaExternalRelation = this;
                }
            }
    
            if (e.OldItems != null)
            {
                foreach (MetaExternalRelationProperty item in e.OldItems)
                {
                    if (ReferenceEquals(item.MetaExternalRelation, this))
                    {
                        item.MetaExternalRelation = null;
                    }
                }
            }
        }
    
        private MetaBiz _externalBizHandler;
    
        /// <summary>
        /// Shared by the four key setters, each of which resets it in finally; read by
        /// FixupExternalBizHandler and FixupRelatedDLevel.
        /// </summary>
        private bool _settingFK = false;
    
        /// <summary>
        /// Example: switching from biz A to B removes this from A's collection, adds it to B's and
        /// sets ExternalBizHandlerName to B's BizName; setting ExternalBizHandler to null directly
        /// also sets the name to null.
        /// </summary>
        private void FixupExternalBizHandler(MetaBiz previousValue)
        {
            if (previousValue != null && previousValue.ExternalRelationsWhenCertainlyHandler.Contains(this))
            {
                previousValue.ExternalRelationsWhenCertainlyHandler.Remove(this);
            }
    
            if (ExternalBizHandler != null)
            {
                if (!ExternalBizHandler.ExternalRelationsWhenCertainlyHandler.Contains(this))
                {
                    ExternalBizHandler.ExternalRelationsWhenCertainlyHandler.Add(this);
                }
                if (ExternalBizHandlerName != ExternalBizHandler.BizName)
                {
                    ExternalBizHandlerName = ExternalBizHandler.BizName;
                }
            }
            else if (!_settingFK)
            {
                ExternalBizHandlerName = null;
            }
        }
    
        private MetaEntityDeserializationLevel _relatedDLevel;
    
        /// <summary>
        /// Copies the level's EntityName, then its DeserializationName, into the keys; each key
        /// setter sees its value matching RelatedDLevel and keeps the link, though
        /// ExternalEntityName can still drop an ExternalEntity with a different name. With no
        /// level, DeserializationName is cleared only when neither flag is set, and
        /// ExternalEntityName is left as it is.
        /// </summary>
        private void FixupRelatedDLevel(MetaEntityDeserializationLevel previousValue, bool skipKeys = false)
        {
            if (RelatedDLevel != null)
            {
                if (ExternalEntityName != RelatedDLevel.EntityName)
                {
                    ExternalEntityName = RelatedDLevel.EntityName;
                }
                if (DeserializationName != RelatedDLevel.DeserializationName)
                {
                    DeserializationName = RelatedDLevel.DeserializationName;
                }
            }
            else if (!_settingFK && !skipKeys)
            {
                DeserializationName = null;
            }
        }
    
        #endregion
    
    }
}
