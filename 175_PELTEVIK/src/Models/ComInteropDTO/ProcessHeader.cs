/*
 * Holds the header fields of a process and converts them into a ProcessCHImportListDTO with a
 * single entry. Sentinel values are replaced with nulls so that unset fields are sent empty, and
 * the caller supplies the header state.
 */
using System;
using PELTEVIK.Models.ImportCH;

namespace PELTEVIK.Models.ComInteropDTO
{
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.Serialization.DataContract(Namespace = "")]
    public class ProcessHeader : IProcessHeader
    {
        /// <summary>
        /// Starts at -1 so that a header whose phase is never set is sent with a null phase rather
        /// than phase 0.
        /// </summary>
        [System.Runtime.Serialization.DataMember()]
        public int PhaseCode { get; set; } = -1;
        [System.Runtime.Serialization.DataMember()]
        public int Company { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public int CustomerSupplierType { get; set; }

        [System.Runtime.Serialization.DataMember()]
        public int CustomerSupplierCode { get; set; }

        [System.Runtime.Serialization.DataMember()]
        public string MasterKey { get; set; }

        [System.Runtime.Serialization.DataMember()]
        public DateTime DocumentDeliveryDate { get; set; }

        [System.Runtime.Serialization.DataMember()]
        public DateTime DocumentDate { get; set; }
        [System.Runtime.Serialization.DataMember()]
        public string WMSProcessCode { get; set; }

        /// <summary>
        /// Description and Note have no DataMember, so data-contract serialization skips them, yet
        /// they are still passed into the import entry.
        /// </summary>
        public string Description { get; set; }

        public string Note { get; set; }

        [System.Runtime.Serialization.DataMember()]
        public string DepartmentwhLo58 { get; set; }

        [System.Runtime.Serialization.DataMember()]
        public string DepartmentlocLo10 { get; set; }

        public ProcessCHImportListDTO ToImportListDTO(short headerState)
        {
            var importListDTO = new ProcessCHImportListDTO();
            DateTime? deliveryDate = null;
            // An unset delivery date equals default(DateTime), the minimum DateTime value, and
            // becomes null. DocumentDate has no such check and is passed on even when unset.
            if (DocumentDeliveryDate != default(DateTime))
            {
                deliveryDate = DocumentDeliveryDate;
            }
            short? customerSupplierType = null;
            int? customerSupplierCode = null;
            // Type and code travel together. With code 0, both become null even if
            // CustomerSupplierType was set, so type 2 with code 0 sends neither; otherwise the
            // type is narrowed to short.
            if (CustomerSupplierCode != 0)
            {
                customerSupplierType = (short)CustomerSupplierType;
                customerSupplierCode = CustomerSupplierCode;
            }
            decimal? phaseCode = null;
            if (PhaseCode >= 0)
                phaseCode = PhaseCode;
            // Exactly one import entry is added, marked Write, with headerState passed through
            // unchanged.
            importListDTO.ImportList.Add(new ProcessCHImportDTO(Company, WMSProcessCode,
                headerState, MasterKey, Description, Note,
                customerSupplierType, customerSupplierCode, null, null, null, phaseCode, null, null,
                null, null, null, DocumentDate, deliveryDate, DepartmentwhLo58, DepartmentlocLo10, (short)30,
                Models.ImportCO.ImportOperationType.Write));
            return importListDTO;
        }
    }
}
