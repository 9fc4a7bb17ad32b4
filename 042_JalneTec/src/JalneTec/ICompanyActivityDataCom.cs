/*
 * Activity data of a company search item, typed as ICompanyCom.dati_attivita: the ateco code and
 * text, the activity-state code, a boolean flag_operativa and codice_rea; IProfileActivityDataCom
 * is the fuller profile counterpart.
 */
using System.Runtime.InteropServices;

namespace JalneTec
{
    [ComVisible(true)]
    [Guid("f42ec26a-dba0-435b-92c6-b212bb5f4ac6")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface ICompanyActivityDataCom
    {
        [DispId(1)]
        string codice_ateco { get; set; }

        [DispId(2)]
        string ateco { get; set; }

        [DispId(3)]
        string codice_stato_attivita { get; set; }

        [DispId(4)]
        bool flag_operativa { get; set; }

        [DispId(5)]
        string codice_rea { get; set; }
    }
}
