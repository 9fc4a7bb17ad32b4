/*
 * Describes a component that holds MetaBiz definitions and MetaRangeValue items and belongs to a
 * MetaComponentGroup. The Group reference and GroupName are kept in step: setting Group moves this
 * component between the groups' Components collections and copies the group's name, while setting
 * a mismatching GroupName drops Group. The MetaBiz and FW_META_RANGEVALUE collections are lazily
 * created FixupCollection instances whose change handlers set or clear each item's reference back
 * to this component.
 */
using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.Linq;
using SolraDex.AlyCE.MetaData.Descriptors;

namespace SolraDex.AlyCE.MetaData
{
    public class MetaComponent
    {
        public virtual string ComponentName { get; set; }
    
        public virtual string Description { get; set; }
    
        private string _groupName;
    
        /// <summary>
        /// A value that differs from the linked group's GroupName detaches Group before storing the
        /// name; there is no _settingFK flag here, and FixupGroup has no null branch, so the name
        /// is stored as given.
        /// </summary>
        public virtual string GroupName
        {
            get { return _groupName; }
            set
            {
                if (_groupName != value)
                {
                    if (Group != null && Group.GroupName != value)
                    {
                        Group = null;
                    }
                    _groupName = value;
                }
            }
        }
    
        public virtual bool IsRemoved { get; set; }
    
        public virtual byte[] VersionTs { get; set; }
    
        public virtual byte CustomizationLevel { get; set; }
    
        /// <summary>
        /// Adding a MetaBiz here sets its Component to this, whose fixup finds it already in the
        /// collection and copies ComponentName; removing it nulls Component only if it still points
        /// here, which also sets its ComponentName to null.
        /// </summary>
        public virtual ICollection<MetaBiz> MetaBiz
        {
            get
            {
                if (_metaBiz == null)
                {
                    var newCollection = new FixupCollection<MetaBiz>();
                    newCollection.CollectionChanged += FixupMetaBiz;
                    _metaBiz = newCollection;
                }
                return _metaBiz;
            }
            // Swapping the collection moves the handler; a plain ICollection is kept without one.
            set
            {
                if (!ReferenceEquals(_metaBiz, value))
                {
                    var previousValue = _metaBiz as FixupCollection<MetaBiz>;
                    if (previousValue != null)
                    {
                        previousValue.CollectionChanged -= FixupMetaBiz;
                    }
                    _metaBiz = value;
                    var newValue = value as FixupCollection<MetaBiz>;
                    if (newValue != null)
                    {
                        newValue.CollectionChanged += FixupMetaBiz;
                    }
                }
            }
        }
    
        /// <summary>
        /// Only a different group runs FixupGroup; assigning the current group does nothing.
        /// </summary>
        public virtual MetaComponentGroup Group
        {
            get { return _group; }
            set
            {
                if (_group != value)
                {
                    var previousValue = _group;
                    _group = value;
                    FixupGroup(previousValue);
                }
            }
        }
    
        public virtual ICollection<MetaRangeValue> FW_META_RANGEVALUE
        {
            get
            {
                if (_fW_META_RANGEVALUE == null)
                {
                    var newCollection = new FixupCollection<MetaRangeValue>();
                    newCollection.CollectionChanged += FixupFW_META_RANGEVALUE;
                    _fW_META_RANGEVALUE = newCollection;
                }
                return _fW_META_RANGEVALUE;
            }
            set
            {
                if (!ReferenceEquals(_fW_META_RANGEVALUE, value))
                {
                    var previousValue = _fW_META_RANGEVALUE as FixupCollection<MetaRangeValue>;
                    if (previousValue != null)
                    {
                        previousValue.CollectionChanged -= FixupFW_META_RANGEVALUE;
                    }
                    _fW_META_RANGEVALUE = value;
                    var newValue = value as FixupCollection<MetaRangeValue>;
                    if (newValue != null)
                    {
                        newValue.CollectionChanged += FixupFW_META_RANGEVALUE;
                    }
                }
            }
        }
    
        #region Fixup
    
        private ICollection<MetaBiz> _metaBiz;
    
        private void FixupMetaBiz(object sender, NotifyCollectionChangedEventArgs e)
        {
            if (e.NewItems != null)
            {
                foreach (MetaBiz item in e.NewItems)
                {
                    item.Component = this;
                }
            }
    
            if (e.OldItems != null)
            {
                foreach (MetaBiz item in e.OldItems)
                {
                    if (ReferenceEquals(item.Component, this))
                    {
                        item.Component = null;
                    }
                }
            }
        }
    
        private MetaComponentGroup _group;
    
        /// <summary>
        /// Example: moving from group A to B removes this from A.Components, adds it to
        /// B.Components, whose handler sets Group = B again with no effect, then GroupName becomes
        /// B's name. Setting Group to null only removes it from A and keeps GroupName.
        /// </summary>
        private void FixupGroup(MetaComponentGroup previousValue)
        {
            if (previousValue != null && previousValue.Components.Contains(this))
            {
                previousValue.Components.Remove(this);
            }
    
            if (Group != null)
            {
                if (!Group.Components.Contains(this))
                {
                    Group.Components.Add(this);
                }
                if (GroupName != Group.GroupName)
                {
                    GroupName = Group.GroupName;
                }
            }
        }
    
        private ICollection<MetaRangeValue> _fW_META_RANGEVALUE;
    
        /// <summary>
        /// Added range values get FW_META_COMPONENT set to this component; removed ones are
        /// unlinked only if they still reference it, so one reassigned elsewhere keeps its new
        /// link.
        /// </summary>
        private void FixupFW_META_RANGEVALUE(object sender, NotifyCollectionChangedEventArgs e)
        {
            if (e.NewItems != null)
            {
                foreach (MetaRangeValue item in e.NewItems)
                {
                    item.FW_META_COMPONENT = this;
                }
            }
    
            if (e.OldItems != null)
            {
                foreach (MetaRangeValue item in e.OldItems)
                {
                    if (ReferenceEquals(item.FW_META_COMPONENT, this))
                    {
                        item.FW_META_COMPONENT = null;
                    }
                }
            }
        }
    
        #endregion
    
    }
}
