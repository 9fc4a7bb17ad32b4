using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using SolraDex.AlyCE.MetaData.Descriptors;

namespace SolraDex.AlyCE.MetaData.Descriptors
{
    /// <summary>
    /// Collezione di PropertyDescriptor
    /// </summary>
    public class PropertyDescriptorCollection : ObservableCollection<PropertyDescriptor>, IPropertyDescriptorCollection
    {
        /// <summary>
        /// Observable, so bound views see additions and removals.
        /// </summary>
        public PropertyDescriptorCollection()
        {
        }

        /// <summary>
        /// Copies the given sequence at construction; later changes to the source are not
        /// reflected.
        /// </summary>
        public PropertyDescriptorCollection(IEnumerable<PropertyDescriptor> coll)
            : base(coll)
        {
        }

        #region Interface Implementations

        IEnumerator<IPropertyDescriptor> IEnumerable<IPropertyDescriptor>.GetEnumerator()
        {
            return GetEnumerator();
        }

        void ICollection<IPropertyDescriptor>.Add(IPropertyDescriptor item)
        {
            // Non-PropertyDescriptor items throw InvalidCastException.
            Add((PropertyDescriptor) item);
        }

        bool ICollection<IPropertyDescriptor>.Contains(IPropertyDescriptor item)
        {
            // Lookup uses PropertyDescriptor's default reference equality.
            return Contains((PropertyDescriptor) item);
        }

        void ICollection<IPropertyDescriptor>.CopyTo(IPropertyDescriptor[] array, int arrayIndex)
        {
            // A temporary array the size of the target is used because the base CopyTo needs a
            // PropertyDescriptor[]; with an arrayIndex of 2 and a Count of 3 it fills slots 2 to 4
            // in tmp, then copies those same slots into array.
            var arrLen = array.Length;
            var tmp = new PropertyDescriptor[arrLen];
            CopyTo(tmp, arrayIndex);
            System.Array.Copy(tmp, arrayIndex, array, arrayIndex, Count);
        }

        bool ICollection<IPropertyDescriptor>.Remove(IPropertyDescriptor item)
        {
            return Remove((PropertyDescriptor) item);
        }

        bool ICollection<IPropertyDescriptor>.IsReadOnly
        {
            get { return false; }
        }

        IPropertyDescriptor IPropertyDescriptorCollection.this[int index]
        {
            get { return this[index]; }
        }

        #endregion

        /// <summary>
        /// Trova una <see cref="IPropertyDescriptor"/> con il nome PropertyName uguale a quello passato
        /// </summary>
        /// <param name="key">Il nome  della proprieta' da cercare.</param>
        /// <returns>La <see cref="IPropertyDescriptor"/> trovata oppure null se non presente.</returns>
        public IPropertyDescriptor Find(string key)
        {
            // Exact ordinal match; the first one wins if names repeat, and null is returned when
            // there is no match.
            return ((IEnumerable<IPropertyDescriptor>) this).FirstOrDefault(prop => prop.PropertyName == key);
        }

        /// <summary>
        /// Trova una <see cref="IPropertyDescriptor"/> con il nome campo mappato nel db uguale a quello passato
        /// </summary>
        /// <param name="colName">Il nome del campo  da cercare.</param>
        /// <returns>La <see cref="IPropertyDescriptor"/> trovata oppure null se non presente.</returns>
        public IPropertyDescriptor FindByCol(string colName)
        {
            // Unmapped properties are skipped, so a column name never matches a property without a
            // DB map; the first match is returned.
            return ((IEnumerable<IPropertyDescriptor>) this).FirstOrDefault(
                prop => prop.PropertyDBMapDescriptor != null && prop.PropertyDBMapDescriptor.FieldName == colName);
        }
    }
}
