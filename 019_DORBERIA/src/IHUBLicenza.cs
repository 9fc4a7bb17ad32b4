/*
 * One licence package, with its activation and expiry dates kept as strings.
 */
using System;
using System.Runtime.InteropServices;

namespace DORBERIA
{
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    [Guid("4468cd08-3148-442f-bbd1-bdfe39fcc52c")]
    public interface IHUBLicenza
    {
        /// <summary>
        /// Id is a Double, so integral ids stay exact only up to 2^53.
        /// </summary>
        [DispId(1)]
        Double Id { get; set; }

        [DispId(2)]
        String Pacchetto { get; set; }

        [DispId(3)]
        String PacchettoAttivatoIl { get; set; }

        [DispId(4)]
        String PacchettoScadenzaIl { get; set; }
    }
}
