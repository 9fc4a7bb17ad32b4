/*
 * Late-bound IDispatch view of CWSCallerInitParameters, with the same sixteen members in a
 * different order. No DispId attributes are given, so dispatch ids follow the declaration order,
 * and reordering these members can break clients built against the type library.
 */
using System.Runtime.InteropServices;

namespace SOLVEVIO
{
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IWSCallerInitParameters
    {
        string UserName { get; set; }
        string Password { get; set; }
        string EndPointAuth { get; set; }
        string EndPointRead { get; set; }
        string EndPointWrite { get; set; }
        string EndPointSignersRead { get; set; }
        string EndPointSignersWrite { get; set; }
        string EndPointRegistry { get; set; }
        string XAppName { get; set; }
        string XAppVersion { get; set; }
        string UserAgent { get; set; }
        string XCorrelationID { get; set; }
        string XRequestID { get; set; }
        string XUserID { get; set; }
        string CompanyCF { get; set; }
        bool SaveServiceRequests { get; set; }
    }
}
