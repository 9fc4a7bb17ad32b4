/*
 * Short address used by company and person search data, unlike the fuller IProfileAddressCom;
 * DispIds 1–4 are what late-bound COM callers bind to.
 */
using System.Runtime.InteropServices;

namespace JalneTec
{
    [ComVisible(true)]
    [Guid("4fee2994-21ea-4966-92bf-66035939752a")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IAddressCom
    {
        [DispId(1)]
        string descrizione { get; set; }

        [DispId(2)]
        string cap { get; set; }

        [DispId(3)]
        string codice_comune { get; set; }

        [DispId(4)]
        string provincia { get; set; }
    }
}
