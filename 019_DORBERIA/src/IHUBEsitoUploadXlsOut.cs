/*
 * Result of UploadXls; every member has only a getter, so a COM client can only inspect the
 * outcome.
 */
using System;
using System.Runtime.InteropServices;

namespace DORBERIA
{
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    [Guid("79930482-51e3-4d0e-b279-410796066366")]
    public interface IHUBEsitoUploadXlsOut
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

        [DispId(3)]
        Boolean CausaliDefault { get; }

        [DispId(4)]
        Int32 Count { get; }

        /// <summary>
        /// DataFine and DataInizio are strings rather than dates, so callers must parse them in
        /// whatever format the producer writes.
        /// </summary>
        [DispId(5)]
        String DataFine { get; }

        [DispId(6)]
        String DataInizio { get; }

        /// <summary>
        /// The upload identifier is returned as a string, not as a System.Guid.
        /// </summary>
        [DispId(7)]
        String GuidUpload { get; }
    }
}
