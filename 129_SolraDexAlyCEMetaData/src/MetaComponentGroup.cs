/*
 * Describes a group of MetaComponent items and keeps its Components collection in step with each
 * component's Group reference. The collection is a lazily created FixupCollection; its handler
 * sets Group on added components and clears it on removed ones that still point here, and
 * MetaComponent.FixupGroup completes the link by copying GroupName.
 */
using System.Collections.Generic;
using System.Collections.Specialized;
using SolraDex.AlyCE.MetaData.Descriptors;

namespace SolraDex.AlyCE.MetaData
{
    public class MetaComponentGroup
    {
        public virtual string GroupName { get; set; }
    
        public virtual string Description { get; set; }
    
        public virtual bool IsRemoved { get; set; }
    
        public virtual byte[] VersionTs { get; set; }
    
        public virtual byte CustomizationLevel { get; set; }
    
        /// <summary>
        /// Replacing the collection moves the handler to the new FixupCollection; components in
        /// either collection keep their Group unchanged.
        /// </summary>
        public virtual ICollection<MetaComponent> Components
        {
            get
            {
                if (_components == null)
                {
                    var newCollection = new FixupCollection<MetaComponent>();
                    newCollection.CollectionChanged += FixupComponents;
                    _components = newCollection;
                }
                return _components;
            }
            set
            {
                if (!ReferenceEquals(_components, value))
                {
                    var previousValue = _components as FixupCollection<MetaComponent>;
                    if (previousValue != null)
                    {
                        previousValue.CollectionChanged -= FixupComponents;
                    }
                    _components = value;
                    var newValue = value as FixupCollection<MetaComponent>;
                    if (newValue != null)
                    {
                        newValue.CollectionChanged += FixupComponents;
                    }
                }
            }
        }
    
        #region Fixup
    
        private ICollection<MetaComponent> _components;
    
        /// <summary>
        /// Adding a component that sits in another group reassigns its Group, and its fixup removes
        /// it from the old group's Components.
        /// </summary>
        private void FixupComponents(object sender, NotifyCollectionChangedEventArgs e)
        {
            if (e.NewItems != null)
            {
                foreach (MetaComponent item in e.NewItems)
                {
                    item.Group = this;
                }
            }
    
            if (e.OldItems != null)
            {
                foreach (MetaComponent item in e.OldItems)
                {
                    if (ReferenceEquals(item.Group, this))
                    {
                        item.Group = null;
                    }
                }
            }
        }
    
        #endregion
    
    }
}
