/*
 * Exposes to COM a late-bound, read-only collection that offers a record count, enumeration,
 * positional indexing and lookup by key and value.
 */
using System.Collections;
using System.Collections.Generic;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using SolraDex.Alyante.Security;

namespace GARLEREL
{
    /// <summary>
    /// Interface
    /// </summary>
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [ComVisible(true)]
    public interface _ICLS_B2BCOLLECTIONS
    {
        int RecordCount();

        /// <summary>
        /// DispId -4 marks this method as the COM enumerator, so COM clients can iterate the
        /// collection with For Each.
        /// </summary>
        [DispId(-4)]
        IEnumerator GetEnumerator();

        /// <summary>
        /// DispId 0 makes this indexer the default member for COM callers.
        /// </summary>
        [DispId(0)]
        [IndexerName("_Default")]
        object this[int index] { get; }

        object FindElementByKeyValue(string Key, string Value);
    }
}
