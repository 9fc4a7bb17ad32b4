/*
 * An observable list of relation descriptors, so every change raises a collection-changed
 * notification, also usable as IRelationDescriptorCollection. Interface members forward to the
 * base collection after casting to RelationDescriptor, and any other implementation makes that
 * cast throw.
 */
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;

namespace SolraDex.AlyCE.MetaData.Descriptors
{
    /// <summary>
    /// Collezione di RelationDescriptor
    /// </summary>
    public class RelationDescriptorCollection : ObservableCollection<RelationDescriptor>, IRelationDescriptorCollection
    {
        IEnumerator<IRelationDescriptor> IEnumerable<IRelationDescriptor>.GetEnumerator()
        {
            return GetEnumerator();
        }

        void ICollection<IRelationDescriptor>.Add(IRelationDescriptor item)
        {
            Add((RelationDescriptor) item);
        }

        bool ICollection<IRelationDescriptor>.Contains(IRelationDescriptor item)
        {
            return Contains((RelationDescriptor) item);
        }

        /// <summary>
        /// Fills the interface-typed array through the non-generic ICollection.CopyTo, starting at
        /// arrayIndex.
        /// </summary>
        void ICollection<IRelationDescriptor>.CopyTo(IRelationDescriptor[] array, int arrayIndex)
        {
            ((ICollection) this).CopyTo(array, arrayIndex);
        }

        bool ICollection<IRelationDescriptor>.Remove(IRelationDescriptor item)
        {
            return Remove((RelationDescriptor) item);
        }

        bool ICollection<IRelationDescriptor>.IsReadOnly
        {
            get { return false; }
        }

        IRelationDescriptor IRelationDescriptorCollection.this[int index]
        {
            get { return this[index]; }
        }


        /// <summary>
        /// Linear search by exact, case-sensitive RelationName. It returns the first match, so with
        /// duplicate names the later entries are never found. It returns null when nothing matches
        /// or the list is empty.
        /// </summary>
        public IRelationDescriptor Find(string key)
        {
            foreach (var r in this)
                if (r.RelationName == key)
                    return r;

            return null;
        }
    }
}
