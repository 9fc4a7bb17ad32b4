/*
 * Declares a COM-visible dual interface for a search result item holding two read-write strings, a
 * description and a location.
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
    public interface ILocationWHSearchResultItem
    {
        string description
        {
            get;
            set;
        }
        string location
        {
            get;
            set;
        }
    }
}
