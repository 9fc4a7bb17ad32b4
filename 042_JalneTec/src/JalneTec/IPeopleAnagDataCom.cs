/*
 * Person identity in search results. Both id_soggetto and dt_nascita are strings, and
 * PeopleAnagDataCom fills dt_nascita in dd-MM-yyyy form.
 */
using System.Runtime.InteropServices;

namespace JalneTec
{
    [ComVisible(true)]
    [Guid("3e311d01-fdaf-4be9-8953-9ed24cfa5e2b")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IPeopleAnagDataCom
    {
        [DispId(1)]
        string dt_nascita { get; set; }

        [DispId(2)]
        string id_soggetto { get; set; }

        [DispId(3)]
        string denominazione { get; set; }

        [DispId(4)]
        string codice_fiscale { get; set; }

        [DispId(5)]
        IAddressCom indirizzo { get; set; }
    }
}
