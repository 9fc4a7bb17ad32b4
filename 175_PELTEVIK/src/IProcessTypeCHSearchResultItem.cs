/*
 * Declares a COM-visible dual interface for a search result item that pairs a processtype code and
 * its description with four integer indicator fields.
 */
using System.Web.Services;
using System.Xml.Serialization;
using PELTEVIK.Models;

using NLog;
using System.Runtime.InteropServices;

namespace PELTEVIK
{
    /// <summary>
    /// Dual interfaces lay out the vtable in declaration order, so reordering or inserting members
    /// shifts the slots used by early-bound COM clients.
    /// </summary>
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IProcessTypeCHSearchResultItem
    {
        string description
        {
            get;
            set;
        }
        int indEv
        {
            get;
            set;
        }
        int indMode
        {
            get;
            set;
        }
        int indOpass
        {
            get;
            set;
        }
        int indState
        {
            get;
            set;
        }
        string processtype
        {
            get;
            set;
        }
    }
}
