/*
 * Declares a COM-visible dual interface that wraps one array of IOperationMaster headers, the top
 * of the operation model.
 */
using System.Web.Services;
using System.Xml.Serialization;

using System.Runtime.InteropServices;

namespace PELTEVIK.Models.ComInteropDTO
{
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IOperationsList
    {
        IOperationMaster[] Operations { get; set; }
    }
}
