/*
 * Person search item holding only dati_anagrafici, which PeopleCom leaves null when the Subject
 * has no person_info.
 */
using System.Runtime.InteropServices;

namespace JalneTec
{

    [ComVisible(true)]
    [Guid("185ec8b0-b26a-4adc-8bb4-8f6fe3c5da62")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IPeopleCom
    {
        [DispId(1)]
        IPeopleAnagDataCom dati_anagrafici { get; set; }

    }
}
