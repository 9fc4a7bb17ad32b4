using System;
using System.Runtime.InteropServices;
using ZENVOLIN.SpreadSheet;

namespace ZENVOLIN
{
    /// <summary>
    /// The COM class of <see cref="IGridExport"/>: each call writes one .xlsx file through
    /// <see cref="Export"/>. The data is the caller's array of records, each record an array of
    /// values in the order of the fields.
    /// </summary>
    [ComVisible(true)]
    [Guid("d361ba06-5d44-4c81-b429-027b05b595df")]
    [ClassInterface(ClassInterfaceType.None)]
    [ProgId("ZENVOLIN.GridExport")]
    public class GridExport : IGridExport
    {
        public bool ExportGridWithFields(String filePath, object dati, IFields fields)
        {
            using (var export = new Export())
                return export.ExportFromArrayObjWithFields(filePath, (Array)dati, fields);
        }

        public bool ExportToOfficeScheda(String filePath, object dati, IFields fields)
        {
            using (var export = new Export())
                return export.ExportFromArrayScheda(filePath, (Array)dati, fields);
        }

        public bool ExportToOfficeMasterDetail(String filePath, object datiMaster, IFields fieldMaster, object datiDetail, IFields fieldDetail)
        {
            using (var export = new Export())
                return export.ExportFromArrayMasterDetail(filePath, (Array)datiMaster, fieldMaster, (Array)datiDetail, fieldDetail);
        }
    }
}
