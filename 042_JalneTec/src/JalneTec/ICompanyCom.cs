/*
 * A company search item: dati_anagrafici carries identity and address and dati_attivita the
 * activity fields, each a separate dual COM object.
 */
using System.Runtime.InteropServices;

namespace JalneTec
{
    [ComVisible(true)]
    [Guid("497d9b35-b7e3-422b-9913-4f978adf56ea")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface ICompanyCom
    {
        [DispId(1)]
        ICompanyAnagDataCom dati_anagrafici { get; set; }

        [DispId(2)]
        ICompanyActivityDataCom dati_attivita { get; set; }
    }
}
