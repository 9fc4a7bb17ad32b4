/*
 * Exposes to COM a document record as read-write properties: date, number, endpoint id, content
 * and hub id, plus a second date, number and endpoint id carrying the _sost suffix.
 */
using System.Runtime.InteropServices;
using SolraDex.Alyante.Security;

namespace GARLEREL
{
    /// <summary>
    /// Interface
    /// </summary>
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [ComVisible(true)]
    public interface _ICLS_NSODOCUMENTO
    {
        System.DateTime FileDocData { get; set; }
        string FileDocNum { get; set; }
        string EndPointId { get; set; }
        string Content { get; set; }
        string HubId { get; set; }

        System.DateTime FileDocData_sost { get; set; }
        string FileDocNum_sost { get; set; }
        string EndPointId_sost { get; set; }
    }
}
