/*
 * Identity data of a company search item: id_soggetto, denominazione, partita_iva and a short
 * IAddressCom. Here id_soggetto is a string, but IProfileAnagDataCom types it as an int.
 */
using System.Runtime.InteropServices;

namespace JalneTec
{
    [ComVisible(true)]
    [Guid("8e1cda2b-107c-4186-8eb3-2fd2affc76c9")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface ICompanyAnagDataCom
    {
        [DispId(1)]
        string id_soggetto { get; set; }

        [DispId(2)]
        string denominazione { get; set; }

        [DispId(3)]
        string partita_iva { get; set; }

        [DispId(4)]
        IAddressCom indirizzo { get; set; }
    }
}
