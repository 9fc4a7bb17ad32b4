/*
 * Result of UploadCBI: besides the Status and Message pair matching IBaseOutput, it exposes a
 * Count.
 */
using System;
using System.Runtime.InteropServices;

namespace DORBERIA
{
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    [Guid("6ed1c000-0183-423b-9f41-ee43d5d0cfeb")]
    public interface IHUBEsitoUploadOut
    {
        /// <summary>
        /// Stato del risultato
        /// </summary>
        [DispId(1)]
        Boolean Status { get; }

        /// <summary>
        /// Descrizione dell'eventuale errore
        /// </summary>
        [DispId(2)]
        String Message { get; }

        /// <summary>
        /// Getter only, so a COM client can read the count but cannot change it.
        /// </summary>
        [DispId(3)]
        Int32 Count { get; }
    }
}
