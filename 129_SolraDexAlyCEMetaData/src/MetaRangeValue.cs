/*
 * Describes a named range value, with a base type and a removed flag, and keeps its links to a
 * parent component and two child collections consistent on both sides. Assigning FW_META_COMPONENT
 * moves this object out of the old component's FW_META_RANGEVALUE collection and into the new one,
 * then copies the component's name into ComponentName. Setting ComponentName to a name that
 * differs from the attached component's name drops that component reference. The child collections
 * are created on first read, and their change events set or clear each child's MetaRangeValue
 * back-reference.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace SolraDex.AlyCE.MetaData
{
    public class MetaRangeValue
    {
        #region Primitive Properties
    
        public virtual string RangeName
        {
            get;
            set;
        }
    
        public virtual int RangeBaseType
        {
            get;
            set;
        }
    
        public virtual bool IsRemoved
        {
            get;
            set;
        }

        #endregion

        #region Navigation Properties

        public virtual string ComponentName
        {
            get
            {
                return _componentName;
            }
            set
            {
                // Only a real change acts. If a component is attached and its name differs from
                // the new value, the reference is cleared so the name and the reference never
                // disagree. Assigning the component's own name keeps it attached.
                if (_componentName != value)
                {
                    if (FW_META_COMPONENT != null && FW_META_COMPONENT.ComponentName != value)
                    {
                        FW_META_COMPONENT = null;
                    }
                    _componentName = value;
                }
            }
        }
        private string _componentName;
    
        public virtual ICollection<MetaEntityElement> MetaEntityElement
        {
            get
            {
                // The getter never returns null. The first read creates the collection and
                // subscribes the fixup handler, so items added through this property get their
                // back-reference set.
                if (_metaEntityElement == null)
                {
                    var newCollection = new FixupCollection<MetaEntityElement>();
                    newCollection.CollectionChanged += FixupMetaEntityElement;
                    _metaEntityElement = newCollection;
                }
                return _metaEntityElement;
            }
            set
            {
                // Replacing the collection moves the handler from the old collection to the new
                // one. A plain ICollection that is not a FixupCollection is stored without a
                // handler, so adding items to it sets no back-references.
                if (!ReferenceEquals(_metaEntityElement, value))
                {
                    var previousValue = _metaEntityElement as FixupCollection<MetaEntityElement>;
                    if (previousValue != null)
                    {
                        previousValue.CollectionChanged -= FixupMetaEntityElement;
                    }
                    _metaEntityElement = value;
                    var newValue = value as FixupCollection<MetaEntityElement>;
                    if (newValue != null)
                    {
                        newValue.CollectionChanged += FixupMetaEntityElement;
                    }
                }
            }
        }
        private ICollection<MetaEntityElement> _metaEntityElement; // MetaEntityElement
    
        public virtual ICollection<MetaRangeValues> MetaRangeValues
        {
            get
            {
                if (_metaRangeValues == null)
                {
                    var newCollection = new FixupCollection<MetaRangeValues>();
                    newCollection.CollectionChanged += FixupMetaRangeValues;
                    _metaRangeValues = newCollection;
                }
                return _metaRangeValues;
            }
            set
            {
                // Follows the same handler hand-over as MetaEntityElement: unsubscribe from the
                // old FixupCollection, then subscribe to the new one.
                if (!ReferenceEquals(_metaRangeValues, value))
                {
                    var previousValue = _metaRangeValues as FixupCollection<MetaRangeValues>;
                    if (previousValue != null)
                    {
                        previousValue.CollectionChanged -= FixupMetaRangeValues;
                    }
                    _metaRangeValues = value;
                    var newValue = value as FixupCollection<MetaRangeValues>;
                    if (newValue != null)
                    {
                        newValue.CollectionChanged += FixupMetaRangeValues;
                    }
                }
            }
        }
        private ICollection<MetaRangeValues> _metaRangeValues; // MetaRangeValues
    
        public virtual MetaComponent FW_META_COMPONENT
        {
            get
            {
                return _fW_META_COMPONENT;
            }
            set
            {
                // Reassigning the same instance skips the fixup. The previous value is captured
                // before the field changes so the fixup can detach this object from it.
                if (!ReferenceEquals(_fW_META_COMPONENT, value))
                {
                    var previousValue = _fW_META_COMPONENT;
                    _fW_META_COMPONENT = value;
                    // The field is written before the fixup runs, so the fixup reads the new
                    // component through FW_META_COMPONENT.
                    FixupFW_META_COMPONENT(previousValue);
                }
            }
        }
        private MetaComponent _fW_META_COMPONENT;

        #endregion

        #region Association Fixup
    
        private void FixupFW_META_COMPONENT(MetaComponent previousValue)
        {
            // The Contains checks here and below avoid removing an absent item and adding this
            // object twice.
            if (previousValue != null && previousValue.FW_META_RANGEVALUE.Contains(this))
            {
                previousValue.FW_META_RANGEVALUE.Remove(this);
            }
    
            if (FW_META_COMPONENT != null)
            {
                if (!FW_META_COMPONENT.FW_META_RANGEVALUE.Contains(this))
                {
                    FW_META_COMPONENT.FW_META_RANGEVALUE.Add(this);
                }
                // Example: the object has ComponentName "B" and is given a component named "A". It
                // is removed from the old list, added to A's list, and ComponentName becomes "A".
                // The ComponentName setter then sees matching names and keeps the reference.
                if (ComponentName != FW_META_COMPONENT.ComponentName)
                {
                    ComponentName = FW_META_COMPONENT.ComponentName;
                }
            }
        }
    
        private void FixupMetaEntityElement(object sender, System.Collections.Specialized.NotifyCollectionChangedEventArgs e)
        {
            if (e.NewItems != null)
            {
                // Each added element is pointed back at this range value.
                foreach (MetaEntityElement item in e.NewItems)
                {
                    item.MetaRangeValue = this;
                }
            }
    
            if (e.OldItems != null)
            {
                foreach (MetaEntityElement item in e.OldItems)
                {
                    // The back-reference is cleared only if it still points here. An element
                    // already moved to another range value keeps its new link.
                    if (ReferenceEquals(item.MetaRangeValue, this))
                    {
                        item.MetaRangeValue = null;
                    }
                }
            }
        }
    
        private void FixupMetaRangeValues(object sender, System.Collections.Specialized.NotifyCollectionChangedEventArgs e)
        {
            if (e.NewItems != null)
            {
                // Mirrors the element fixup: added items get this range value as their
                // MetaRangeValue.
                foreach (MetaRangeValues item in e.NewItems)
                {
                    item.MetaRangeValue = this;
                }
            }
    
            if (e.OldItems != null)
            {
                foreach (MetaRangeValues item in e.OldItems)
                {
                    // As above, only items still pointing at this object are reset to null.
                    if (ReferenceEquals(item.MetaRangeValue, this))
                    {
                        item.MetaRangeValue = null;
                    }
                }
            }
        }

        #endregion
}
}
