/*
 * Declares an IDispatch-only COM interface for one process row with company, part and masterpart,
 * two quantities with their units, row and subrow numbers, lot, serial, project and work-order
 * references, and a phase code. IProcessBody collects these rows through Add.
 */
using System.Runtime.InteropServices;

namespace PELTEVIK.Models.ComInteropDTO
{
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IProcessRow
    {
        int Company { get; set; }
        string Masterpart { get; set; }
        string Part { get; set; }
        /// <summary>
        /// ProcessMasterKey is a free string, and nothing in the interface ties it to
        /// IProcessHeader.MasterKey.
        /// </summary>
        string ProcessMasterKey { get; set; }
        float Quantity1 { get; set; }
        float Quantity2 { get; set; }
        int Row { get; set; }
        string UM1 { get; set; }
        string UM2 { get; set; }
        /// <summary>
        /// Wharehouse is spelled as it stands, and since IDispatch binds by name, renaming it
        /// breaks late-bound callers.
        /// </summary>
        string Wharehouse { get; set; }

        string Lot { get; set; }
        int SubRow { get; set; }
        string SerNum { get; set; }
        string Project { get; set; }
        string SubProject { get; set; }
        string Node { get; set; }
        string Workorder { get; set; }
        string Sworkorder { get; set; }
        string DepartmentwhLo58 { get; set; }
        string DepartmentlocLo10 { get; set; }
        int PhaseCode { get; set; }
    }
}
