/*
 * Holds a business definition and keeps its links to a root MetaEntity, a MetaComponent, owned
 * entities and handled external relations consistent in both directions. Setting a reference
 * property stores the object, removes this instance from the old object's inverse collection, adds
 * it to the new one and copies the target's name into the matching name property. The child
 * collections are created as FixupCollection instances whose change events push this instance into
 * each added item's back-reference and clear it from removed ones. The name setters work the other
 * way: a name that no longer matches the linked object drops the link, and the _settingFK flag
 * keeps that drop from wiping the name being set.
 */
using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.Linq;
using SolraDex.AlyCE.MetaData.Descriptors;

namespace SolraDex.AlyCE.MetaData
{
    public class MetaBiz
    {
        public virtual string BizName { get; set; }
    
        private string _rootEntityName;
    
        /// <summary>
        /// A name that differs from the linked RootEntity's EntityName detaches RootEntity before
        /// the name is stored, so the object and the name do not disagree; a name equal to the
        /// entity's keeps the link. The flag is reset in finally even if the detach throws.
        /// </summary>
        public virtual string RootEntityName
        {
            get { return _rootEntityName; }
            set
            {
                try
                {
                    _settingFK = true;
                    if (_rootEntityName != value)
                    {
                        if (RootEntity != null && RootEntity.EntityName != value)
                        {
                            RootEntity = null;
                        }
                        _rootEntityName = value;
                    }
                }
                finally
                {
                    _settingFK = false;
                }
            }
        }
    
        public virtual bool IsRemoved { get; set; }
    
        private string _componentName;
    
        public virtual string ComponentName
        {
            get { return _componentName; }
            set
            {
                try
                {
                    _settingFK = true;
                    if (_componentName != value)
                    {
                        if (Component != null && Component.ComponentName != value)
                        {
                            Component = null;
                        }
                        _componentName = value;
                    }
                }
                finally
                {
                    _settingFK = false;
                }
            }
        }
    
        public virtual string BaseClassName { get; set; }
    
        public virtual int EmbeddedBizType { get; set; }
    
        /// <summary>
        /// Created on first read with its change handler attached, so callers get an empty
        /// collection rather than null.
        /// </summary>
        public virtual ICollection<MetaEntity> CertainlyInternalEntities
        {
            get
            {
                if (_certainlyInternalEntities == null)
                {
                    var newCollection = new FixupCollection<MetaEntity>();
                    newCollection.CollectionChanged += FixupCertainlyInternalEntities;
                    _certainlyInternalEntities = newCollection;
                }
                return _certainlyInternalEntities;
            }
            // Replacing the collection moves the handler from the old FixupCollection to the new
            // one; a value that is not a FixupCollection is stored without a handler, and items
            // already in either collection keep their CertainlyBizOwner as it was.
            set
            {
                if (!ReferenceEquals(_certainlyInternalEntities, value))
                {
                    var previousValue = _certainlyInternalEntities as FixupCollection<MetaEntity>;
                    if (previousValue != null)
                    {
                        previousValue.CollectionChanged -= FixupCertainlyInternalEntities;
                    }
                    _certainlyInternalEntities = value;
                    var newValue = value as FixupCollection<MetaEntity>;
                    if (newValue != null)
                    {
                        newValue.CollectionChanged += FixupCertainlyInternalEntities;
                    }
                }
            }
        }
    
        public virtual MetaEntity RootEntity
        {
            get { return _rootEntity; }
            set
            {
                if (_rootEntity != value)
                {
                    var previousValue = _rootEntity;
                    _rootEntity = value;
                    FixupRootEntity(previousValue);
                }
            }
        }
    
        public virtual ICollection<MetaExternalRelation> ExternalRelationsWhenCertainlyHandler
        {
            get
            {
                if (_externalRelationsWhenCertainlyHandler == null)
                {
                    var newCollection = new FixupCollection<MetaExternalRelation>();
                    newCollection.CollectionChanged += FixupExternalRelationsWhenCertainlyHandler;
                    _externalRelationsWhenCertainlyHandler = newCollection;
                }
                return _externalRelationsWhenCertainlyHandler;
            }
            set
            {
                if (!ReferenceEquals(_externalRelationsWhenCertainlyHandler, value))
                {
                    var previousValue = _externalRelationsWhenCertainlyHandler as FixupCollection<MetaExternalRelation>;
                    if (previousValue != null)
                    {
                        previousValue.CollectionChanged -= FixupExternalRelationsWhenCertainlyHandler;
                    }
                    _externalRelationsWhenCertainlyHandler = value;
                    var newValue = value as FixupCollection<MetaExternalRelation>;
                    if (newValue != null)
                    {
                        newValue.CollectionChanged += FixupExternalRelationsWhenCertainlyHandler;
                    }
                }
            }
        }
    
        /// <summary>
        /// Setting compX here adds this biz to compX.MetaBiz; that add fires
        /// MetaComponent.FixupMetaBiz, which sets Component = compX again and returns at once
        /// because the value is unchanged.
        /// </summary>
        public virtual MetaComponent Component
        {
            get { return _component; }
            set
            {
                if (_component != value)
                {
                    var previousValue = _component;
                    _component = value;
                    FixupComponent(previousValue);
                }
            }
        }
    
        #region Fixup
    
        private MetaEntity _rootEntity;
    
        /// <summary>
        /// Unlinks from the previous entity's BizSetWhenRoot, links into the new one and copies its
        /// EntityName into RootEntityName. Clearing RootEntity leaves RootEntityName unchanged,
        /// because this method has no null branch, unlike FixupComponent.
        /// </summary>
        private void FixupRootEntity(MetaEntity previousValue)
        {
            if (previousValue != null && previousValue.BizSetWhenRoot.Contains(this))
            {
                previousValue.BizSetWhenRoot.Remove(this);
            }
    
            if (RootEntity != null)
            {
                if (!RootEntity.BizSetWhenRoot.Contains(this))
                {
                    RootEntity.BizSetWhenRoot.Add(this);
                }
                if (RootEntityName != RootEntity.EntityName)
                {
                    RootEntityName = RootEntity.EntityName;
                }
            }
        }
    
        /// <summary>
        /// True only while RootEntityName or ComponentName is being assigned; FixupComponent reads
        /// it so that detaching Component from inside the ComponentName setter does not clear the
        /// name about to be stored.
        /// </summary>
        private bool _settingFK = false;
    
        private ICollection<MetaEntity> _certainlyInternalEntities;
    
        /// <summary>
        /// Added entities get this biz as CertainlyBizOwner; removed entities lose it only if they
        /// still point here, so an entity already moved to another biz keeps its new owner. Clear
        /// also reaches this branch because FixupCollection removes items one by one.
        /// </summary>
        private void FixupCertainlyInternalEntities(object sender, NotifyCollectionChangedEventArgs e)
        {
            if (e.NewItems != null)
            {
                foreach (MetaEntity item in e.NewItems)
                {
                    item.CertainlyBizOwner = this;
                }
            }
    
            if (e.OldItems != null)
            {
                foreach (MetaEntity item in e.OldItems)
                {
                    if (ReferenceEquals(item.CertainlyBizOwner, this))
                    {
                        item.CertainlyBizOwner = null;
                    }
                }
            }
        }
    
        private ICollection<MetaExternalRelation> _externalRelationsWhenCertainlyHandler;
    
        /// <summary>
        /// Setting ExternalBizHandler on an added relation runs its own fixup, which finds this
        /// instance's collection already holding the relation and does not add it twice.
        /// </summary>
        private void FixupExternalRelationsWhenCertainlyHandler(object sender, NotifyCollectionChangedEventArgs e)
        {
            if (e.NewItems != null)
            {
                foreach (MetaExternalRelation item in e.NewItems)
                {
                    item.ExternalBizHandler = this;
                }
            }
    
            if (e.OldItems != null)
            {
                foreach (MetaExternalRelation item in e.OldItems)
                {
                    if (ReferenceEquals(item.ExternalBizHandler, this))
                    {
                        item.ExternalBizHandler = null;
                    }
                }
            }
        }
    
        private MetaComponent _component;
    
        /// <summary>
        /// Example: removing a biz from component A's MetaBiz nulls Component here; A no longer
        /// holds it, so only the else branch runs and ComponentName becomes null. When the null
        /// comes from the ComponentName setter, _settingFK skips that so the new name survives.
        /// </summary>
        private void FixupComponent(MetaComponent previousValue)
        {
            if (previousValue != null && previousValue.MetaBiz.Contains(this))
            {
                previousValue.MetaBiz.Remove(this);
            }
    
            if (Component != null)
            {
                if (!Component.MetaBiz.Contains(this))
                {
                    Component.MetaBiz.Add(this);
                }
                if (ComponentName != Component.ComponentName)
                {
                    ComponentName = Component.ComponentName;
                }
            }
            else if (!_settingFK)
            {
                ComponentName = null;
            }
        }
    
        #endregion
    
    }
}
