/*
 * Result of the IBankLinkClient company calls (read, create, delete, and licence activation and
 * deactivation). Status and Message repeat IBaseOutput's members with the same DispIds 1 and 2
 * instead of inheriting them, and Azienda carries the company data.
 */
using System;
using System.Runtime.InteropServices;

namespace DORBERIA
{
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    [Guid("898afee3-c7d5-4106-8d31-22e96909b129")]
    public interface IHUBAziendaOut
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
        IHUBAzienda Azienda { get; set; }
    }
}
