/*
 * Defines what COM clients see of a result page, with fixed DispIds so late-bound lookups keep the
 * same ids whatever the member order.
 */
using Newtonsoft.Json;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;

namespace VELBEBEX
{
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface _TradedInvoicesResponseDTO
    {
        /// <summary>
        /// Get-only here, so clients can read the records but cannot replace the list.
        /// </summary>
        [DispId(1)]
        System.Collections.IEnumerable OutData { get;  }

        [DispId(2)]
        bool pageInfo_hasNextPage { get; set; }

        [DispId(3)]
        string pageInfo_endCursor { get; set; }

        [DispId(4)]
        int totalRows { get; set; }
    }
}
