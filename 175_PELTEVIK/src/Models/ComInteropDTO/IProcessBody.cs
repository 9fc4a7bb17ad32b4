/*
 * Declares an IDispatch-only COM interface for a process body with a row list that callers extend
 * through Add, and ToImportListDTO, which returns a ProcessDetailCHImportListDTO.
 */
using System.Collections.Generic;
using System.Web.Services;
using System.Xml.Serialization;

using System.Runtime.InteropServices;
using PELTEVIK.Models.ImportCH;

namespace PELTEVIK.Models.ComInteropDTO
{
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IProcessBody
    {
        List<IProcessRow> Rows { get; }
        void Add(IProcessRow row);
        ProcessDetailCHImportListDTO ToImportListDTO();
    }
}
