using System;
using System.Runtime.InteropServices;

namespace DORBERIA
{
    /// <summary>
    /// Classe che contiene i reultati della classe BankLinkClient
    /// </summary>
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    [Guid("9aff78c7-b719-4653-86fc-7b3f26f7aeaa")]
    public interface IBaseOutput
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
    }
}
