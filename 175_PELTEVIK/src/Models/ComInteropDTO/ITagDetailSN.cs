/*
 * Declares an IDispatch-only COM interface for a tag detail that holds company, type code, code,
 * description, part, config, lot, reference code and note, and whose ToImportListDTO returns a
 * TagDetailCOImportListDTO.
 */
using System.Runtime.InteropServices;
using PELTEVIK.Models.ImportCO;

namespace PELTEVIK.Models.ComInteropDTO
{
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface ITagDetailSN
    {
        int company_Cg18 { get; set; }
        string typeCode { get; set; }
        string code { get; set; }
        string description { get; set; }
        string partLo66 { get; set; }
        string configLo87 { get; set; }
        string lotLo4g { get; set; }
        string refCode { get; set; }
        string note { get; set; }
        /// <summary>
        /// The caller passes headerState, and the interface fixes no range for it.
        /// </summary>
        TagDetailCOImportListDTO ToImportListDTO(short headerState);
    }
}
