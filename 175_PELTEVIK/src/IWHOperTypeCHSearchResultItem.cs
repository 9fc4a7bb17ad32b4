/*
 * Declares a COM-visible dual interface for a search result item holding a whopertype code, its
 * description and the integer indOptype.
 */
using System.Web.Services;
using System.Xml.Serialization;
using PELTEVIK.Models;

using NLog;
using System.Runtime.InteropServices;

namespace PELTEVIK
{
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IWHOperTypeCHSearchResultItem
    {
        string description
        {
            get;
            set;
        }
        int indOptype
        {
            get;
            set;
        }
        string whopertype
        {
            get;
            set;
        }
    }
}
