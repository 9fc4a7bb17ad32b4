/*
 * Holds one master record of an import: its header fields plus the detail rows in WhMovDetailList.
 * It uses the same empty-namespace data contract as the detail type.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace SolraDex.FenriVia.MG_Documenti.DTO
{
    [DataContract(Namespace = "")]
    public class WMSOperationsImportOpMasterDTO
    {
        /// <summary>
        /// The empty constructor leaves WhMovDetailList null until it is assigned or deserialized.
        /// </summary>
        public WMSOperationsImportOpMasterDTO()
        {

        }

        [DataMember]
        public Int16? Cstype { get; set; }
        [DataMember]
        public Int32? Custsupp { get; set; }
        /// <summary>
        /// A non-nullable decimal, while every other numeric or date header value is nullable, so
        /// Company reads 0 when absent.
        /// </summary>
        [DataMember]
        public Decimal Company { get; set; }
        [DataMember]
        public string Whopertype { get; set; }
        [DataMember]
        public Int64? ProcessId { get; set; }
        [DataMember]
        public string ProcessMasterkey { get; set; }
        [DataMember]
        public string ProcessType { get; set; }
        [DataMember]
        public Int16? StepProgrDet { get; set; }
        [DataMember]
        public Int16? Erpclos { get; set; }
        [DataMember]
        public Int16? IndEv { get; set; }
        /// <summary>
        /// The lowercase names are the element names, so incoming data must use them exactly.
        /// </summary>
        [DataMember]
        public DateTime? refdate { get; set; }
        [DataMember]
        public Int64? refdocnr { get; set; }
        [DataMember]
        public DateTime? regdate { get; set; }
        [DataMember]
        public String refnote { get; set; }
        [DataMember]
        public List<WMSOperationsImportOpDetailDTO> WhMovDetailList { get; set; }
    }

}
