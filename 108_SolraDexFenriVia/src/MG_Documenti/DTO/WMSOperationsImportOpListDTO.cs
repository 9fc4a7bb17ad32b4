/*
 * Wraps a list of master records, each with its own detail list, as one serializable payload.
 */
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace SolraDex.FenriVia.MG_Documenti.DTO
{
    [DataContract(Namespace = "")]
    public class WMSOperationsImportOpListDTO
    {
        [DataMember]
        public List<WMSOperationsImportOpMasterDTO> WhMovMasterList { get; set; }
    }
}
