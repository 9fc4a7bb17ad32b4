/*
 * Declares a dual COM interface whose three export methods write data to a file path using field
 * collections and report a bool result.
 */
using System;
using System.Runtime.InteropServices;

namespace ZENVOLIN
{
    [ComVisible(true)]
    [Guid("523a67b8-10c3-407d-ad55-5d87447abc79")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IGridExport
    {
        [DispId(1)]
        bool ExportGridWithFields(String filePath, object dati, IFields fields);
        [DispId(2)]
        bool ExportToOfficeScheda(String filePath, object dati, IFields fields);
        /// <summary>
        /// Takes separate data and field collections for the master and detail levels.
        /// </summary>
        [DispId(3)]
        bool ExportToOfficeMasterDetail(String filePath, object datiMaster, IFields fieldMaster, object datiDetail, IFields fieldDetail);
    }
}
