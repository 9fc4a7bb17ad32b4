/*
 * Collects process rows in a list it owns and turns them into one ProcessDetailCHImportListDTO,
 * with one import entry per row in insertion order, each marked as a Write operation.
 */
using System.Collections.Generic;
using PELTEVIK.Models.ImportCH;

namespace PELTEVIK.Models.ComInteropDTO
{
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.Serialization.DataContract(Namespace = "")]
    public class ProcessBody : IProcessBody
    {
        /// <summary>
        /// Rows returns the live list, not a copy, so callers can add or remove rows through it as
        /// well as through Add.
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        public List<IProcessRow> Rows
        {
            get
            {
                return _rows;
            }
        }

        public void Add(IProcessRow row)
        {
            _rows.Add(row);
        }


        private List<IProcessRow> _rows;
        public ProcessBody()
        {
             _rows = new List<IProcessRow>();
        }

        public ProcessDetailCHImportListDTO ToImportListDTO()
        {
            var importListDTO = new ProcessDetailCHImportListDTO();
            foreach (IProcessRow row in _rows)
            {
                // A negative PhaseCode means no phase and goes out as null, while 0 and above pass
                // through. A ProcessRow whose PhaseCode was never set is therefore sent as phase
                // 0, not null.
                decimal? phaseCode = null;
                if (row.PhaseCode >= 0)
                    phaseCode = row.PhaseCode;

                // The float quantities are cast to decimal, which throws OverflowException for NaN
                // or infinity. The many nulls are constructor positions that this mapping leaves
                // empty.
                importListDTO.ImportList.Add(new ProcessDetailCHImportDTO(Models.ImportCO.ImportOperationType.Write,
                    row.ProcessMasterKey, row.Company, row.Row, row.Wharehouse,
                    row.Masterpart, row.Part,
                    (decimal)row.Quantity1, row.Lot, row.UM1, row.UM2, (decimal)row.Quantity2, null, null, null, null, null,
                    row.SubRow, null,
                    phaseCode, row.SerNum, row.Project, row.SubProject, row.Node, row.Workorder, row.Sworkorder, null, null, null, null, null, null
                     , null, null, null, null, null, null, row.DepartmentwhLo58, row.DepartmentlocLo10
                    ));
            }
            
            return importListDTO;
        }
    }
}
