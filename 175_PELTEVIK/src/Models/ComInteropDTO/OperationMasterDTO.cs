/*
 * Data contract for one movement header together with its detail rows. ToOperationsList maps it to
 * an OperationMaster: nulls become 0 or empty strings and dates become yyyy-MM-dd text.
 */
using System;
using System.Collections.Generic;

namespace PELTEVIK.Models.ComInteropDTO
{
    [System.Runtime.Serialization.DataContract(Namespace = "")]
    public class OperationMasterDTO
    {
        [System.Runtime.Serialization.DataMember]
        public short? Cstype { get; set; }
        [System.Runtime.Serialization.DataMember]
        public int? Custsupp { get; set; }
        /// <summary>
        /// Cast to int during conversion, which drops any fraction, so 1.9 gives 1, and throws
        /// OverflowException outside int range.
        /// </summary>
        [System.Runtime.Serialization.DataMember]
        public decimal Company { get; set; }
        [System.Runtime.Serialization.DataMember]
        public string Whopertype { get; set; }
        [System.Runtime.Serialization.DataMember]
        public long? ProcessId { get; set; }
        [System.Runtime.Serialization.DataMember]
        public string ProcessMasterkey { get; set; }
        [System.Runtime.Serialization.DataMember]
        public string ProcessType { get; set; }
        [System.Runtime.Serialization.DataMember]
        public short? StepProgrDet { get; set; }
        [System.Runtime.Serialization.DataMember]
        public short? Erpclos { get; set; }
        [System.Runtime.Serialization.DataMember]
        public short? IndEv { get; set; }
        [System.Runtime.Serialization.DataMember]
        public DateTime? Refdate { get; set; }
        [System.Runtime.Serialization.DataMember]
        public long? Refdocnr { get; set; }
        [System.Runtime.Serialization.DataMember]
        public DateTime? Regdate { get; set; }
        [System.Runtime.Serialization.DataMember]
        public string Refnote { get; set; }
        /// <summary>
        /// When null, the converted OperationMaster keeps Details null; an empty list gives an
        /// empty array instead.
        /// </summary>
        [System.Runtime.Serialization.DataMember]
        public List<OperationDetailDTO> WhMovDetailList { get; set; }
    }
}
