/*
 * Declares an IDispatch-only COM interface for a process header that holds company,
 * customer/supplier, key, date, code, description, note and phase fields, and whose
 * ToImportListDTO returns a ProcessCHImportListDTO.
 */
using System;
using System.Web.Services;
using System.Xml.Serialization;
using System.Runtime.InteropServices;
using PELTEVIK.Models.ImportCH;

namespace PELTEVIK.Models.ComInteropDTO
{
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IProcessHeader
    {
        int Company { get; set; }
        int CustomerSupplierCode { get; set; }
        int CustomerSupplierType { get; set; }
        string MasterKey { get; set; }
        /// <summary>
        /// DateTime marshals to COM as an OLE DATE, which limits the precision late-bound clients
        /// see.
        /// </summary>
        DateTime DocumentDeliveryDate { get; set; }
        DateTime DocumentDate { get; set; }
        string WMSProcessCode { get; set; }
        string Description { get; set; }
        string Note { get; set; }
        int PhaseCode { get; set; }

        /// <summary>
        /// The caller supplies headerState, and the interface defines no set of valid values for
        /// it.
        /// </summary>
        ProcessCHImportListDTO ToImportListDTO(short headerState);
    }
}
