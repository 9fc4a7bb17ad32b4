/*
 * Holds range value descriptors in a plain Collection and exposes them through
 * IRangeValueDescriptorCollection. Explicit interface members forward to the base class. Add,
 * Contains and Remove cast the interface item to RangeValueDescriptor, so any other implementation
 * throws InvalidCastException, while null passes the cast.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using SolraDex.AlyCE.MetaData.Validations;

namespace SolraDex.AlyCE.MetaData.Descriptors
{
    public class RangeValueDescriptorCollection : Collection<RangeValueDescriptor>, IRangeValueDescriptorCollection
    {
        #region Implementation di IRangeValueDescriptorCollection

        IEnumerator<IRangeValueDescriptor> IEnumerable<IRangeValueDescriptor>.GetEnumerator()
        {
            return GetEnumerator();
        }

        void ICollection<IRangeValueDescriptor>.Add(IRangeValueDescriptor item)
        {
            Add((RangeValueDescriptor) item);
        }

        bool ICollection<IRangeValueDescriptor>.Contains(IRangeValueDescriptor item)
        {
            return Contains((RangeValueDescriptor) item);
        }

        /// <summary>
        /// Uses the non-generic ICollection.CopyTo, which can fill the interface-typed array
        /// directly; the array needs room for Count items from arrayIndex on.
        /// </summary>
        void ICollection<IRangeValueDescriptor>.CopyTo(IRangeValueDescriptor[] array, int arrayIndex)
        {
            ((ICollection) this).CopyTo(array, arrayIndex);
        }

        bool ICollection<IRangeValueDescriptor>.Remove(IRangeValueDescriptor item)
        {
            return Remove((RangeValueDescriptor) item);
        }

        bool ICollection<IRangeValueDescriptor>.IsReadOnly
        {
            // Reports writable because the base collection accepts Add and Remove.
            get { return false;}
        }
        #endregion
    }
}
