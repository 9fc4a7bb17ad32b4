/*
 * Describes one company as it is exposed to COM clients inside IHUBAziendaOut. The scalar fields
 * are plain strings. Iban and Licenze are untyped IEnumerable, so callers must know the element
 * type themselves.
 */
using System;
using System.Collections;
using System.Runtime.InteropServices;

namespace DORBERIA
{
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    [Guid("d04ed779-4f2f-43fa-82be-d0c636cd9008")]
    public interface IHUBAzienda
    {
        [DispId(1)]
        String AggiornatoIl { get; set; }

        [DispId(2)]
        String CodiceFiscaleOPIva { get; set; }

        [DispId(3)]
        IEnumerable Iban { get; set; }

        /// <summary>
        /// Unlike the other members, this property has no DispId, so its dispatch id is not fixed
        /// by this declaration.
        /// </summary>
        IHUBSolbero Solbero { get; set; }

        [DispId(4)]
        IEnumerable Licenze { get; set; }

        [DispId(5)]
        String RagioneSociale { get; set; }

        [DispId(6)]
        String Sia { get; set; }

        [DispId(7)]
        String TipoSia { get; set; }

        [DispId(8)]
        String UltimaLettura { get; set; }
    }
}
