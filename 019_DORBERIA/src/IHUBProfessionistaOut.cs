/*
 * Result of LeggiProfessionista: Status and Message at the same DispIds 1 and 2 as IBaseOutput,
 * and the professional's data in Professionista.
 */
using System;
using System.Runtime.InteropServices;

namespace DORBERIA
{
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    [Guid("37b36869-ea53-4b13-a4ac-639d21ed4c9a")]
    public interface IHUBProfessionistaOut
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
        IHUBProfessionista Professionista { get; set; }
    }
}
