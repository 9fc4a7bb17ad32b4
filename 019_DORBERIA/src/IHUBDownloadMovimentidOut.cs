/*
 * Result of DownloadMovimenti, with Status and Message at the same DispIds as IBaseOutput. The
 * movements sit in Estrazione, whose IdEstrazione has the same name as the parameter
 * ComunicaElaborazione takes.
 */
using System;
using System.Runtime.InteropServices;

namespace DORBERIA
{
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    [Guid("b7ee69df-9d61-48eb-bab5-b5d54b320b82")]
    public interface IHUBDownloadMovimentidOut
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
        IHUBEstrazione Estrazione { get; set; }
    }
}
