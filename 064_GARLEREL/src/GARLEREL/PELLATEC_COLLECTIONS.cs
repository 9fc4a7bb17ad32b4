using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace GARLEREL
{
    /// <summary>
    /// Collection of documents handed back to the COM caller by PELLATEC_NSOWS (missing class,
    /// written from _ICLS_B2BCOLLECTIONS). Indexes start at 0.
    /// </summary>
    [ComVisible(true)]
    [ClassInterfaceAttribute(ClassInterfaceType.None)]
    public class PELLATEC_COLLECTIONS : _ICLS_B2BCOLLECTIONS
    {
        private readonly List<object> elements = new List<object>();

        public void Add(object element)
        {
            elements.Add(element);
        }

        public int RecordCount()
        {
            return elements.Count;
        }

        public IEnumerator GetEnumerator()
        {
            return elements.GetEnumerator();
        }

        [IndexerName("_Default")]
        public object this[int index]
        {
            get { return elements[index]; }
        }

        /// <summary>
        /// Returns the first element whose property named Key holds Value, or null.
        /// </summary>
        public object FindElementByKeyValue(string Key, string Value)
        {
            foreach (object element in elements)
            {
                var property = element.GetType().GetProperty(Key);
                if (property != null && Convert.ToString(property.GetValue(element, null)) == Value)
                    return element;
            }
            return null;
        }
    }
}
