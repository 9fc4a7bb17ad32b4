/*
 * Declares an IDispatch-only COM interface for stock availability with a row list extended through
 * Add, and ToImportListDTO, which returns a StockAvailabilityCHImportListDTO.
 */
using System.Runtime.InteropServices;
using PELTEVIK.Models.ImportCH;

namespace PELTEVIK.Models.ComInteropDTO
{
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IStockAvailability
    {
        System.Collections.Generic.List<IStockAvailabilityRow> Rows { get; }
        void Add(IStockAvailabilityRow row);
        StockAvailabilityCHImportListDTO ToImportListDTO();
    }
}
