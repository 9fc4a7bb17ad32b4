/*
 * Four read-write strings, codice_ateco, ateco, codice_macrosettore and macrosettore, typed as
 * IAteco_InfoCom.codifica_ateco; the dual interface serves both vtable and IDispatch callers.
 */
using System.Runtime.InteropServices;

namespace JalneTec
{
    [ComVisible(true)]
    [Guid("ca0dde17-7c5d-4eda-b9c3-0f1e35e311f0")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IAtecoCodingCom
    {
        [DispId(1)]
        string codice_ateco { get; set; }

        [DispId(2)]
        string ateco { get; set; }

        [DispId(3)]
        string codice_macrosettore { get; set; }

        [DispId(4)]
        string macrosettore { get; set; }
    }
}
