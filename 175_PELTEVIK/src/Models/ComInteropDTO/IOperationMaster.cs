/*
 * Declares the COM-visible dual interface for an operation header with company, customer/supplier,
 * reference, registration and process fields, plus the array of IOperationDetail lines it carries.
 */
using System.Web.Services;
using System.Xml.Serialization;

using System.Runtime.InteropServices;

namespace PELTEVIK.Models.ComInteropDTO
{
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IOperationMaster
    {
        int Company { get; set; }
        int Cstype { get; set; }
        int Custsupp { get; set; }
        /// <summary>
        /// Because Details is an array rather than a list, COM interop can pass it to clients as a
        /// SAFEARRAY of interface pointers.
        /// </summary>
        IOperationDetail[] Details { get; set; }
        int Erpclos { set; get; }
        int IndEv { set; get; }
        /// <summary>
        /// Refdate and Regdate are strings rather than DateTime, so the interface fixes no date
        /// format.
        /// </summary>
        string Refdate { set; get; }
        int Refdocnr { set; get; }
        string Regdate { set; get; }
        string Refnote { set; get; }
        int ProcessId { get; set; }
        string ProcessMasterkey { get; set; }
        string ProcessType { get; set; }
        int StepProgrDet { get; set; }
        string Whopertype { get; set; }
    }
}
