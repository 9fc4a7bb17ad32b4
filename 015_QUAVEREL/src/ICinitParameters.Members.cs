/*
 * Declares a COM-visible dual interface of readable and writable string and boolean properties, so
 * COM clients can bind late through IDispatch or early through the vtable.
 */
using System.Runtime.InteropServices;

namespace QUAVEREL
{
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public partial interface ICinitParameters
    {
        /// <summary>
        /// Each property has a getter and a setter, so COM exposes it as a propget and propput
        /// pair.
        /// </summary>
        string EndPointAuth { get; set; }
        string EndPointCompanyRegistry { get; set; }
        string EndPointRead { get; set; }
        string EndPointVediFattura { get; set; }
        string Password { get; set; }
        string UserAgent { get; set; }
        string UserName { get; set; }
        string XAppName { get; set; }
        string XAppVersion { get; set; }
        string XCorrelationID { get; set; }

        bool SaveServiceRequests { get; set; }
        bool ModoConversione { get; set; }
    }
}
