/*
 * Declares an IDispatch-only COM interface for a production operation with a row list extended
 * through Add, and ToImportListDTO, which returns a ProductionOperationCHImportListDTO.
 */
using System.Collections.Generic;
using System.Runtime.InteropServices;
using PELTEVIK.Models.ImportCH;

namespace PELTEVIK.Models.ComInteropDTO
{
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IProductionOperation
    {
        List<IProductionOperationRow> Rows { get; }
        void Add(IProductionOperationRow row);
        ProductionOperationCHImportListDTO ToImportListDTO();
    }
}
