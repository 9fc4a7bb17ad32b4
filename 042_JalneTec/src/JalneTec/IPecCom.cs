/*
 * Holds a profile's Emails as a non-generic IEnumerable that COM clients can iterate;
 * IProfileAnagDataCom exposes it as pec.
 */
using System.Collections;
using System.Runtime.InteropServices;

namespace JalneTec
{
    [ComVisible(true)]
    [Guid("38e7991c-8fc4-445b-9188-4353720c1291")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IPecCom
    {
        [DispId(1)]
        IEnumerable Emails { get; set; }
    }
}
