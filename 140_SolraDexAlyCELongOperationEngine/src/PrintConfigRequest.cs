/*
 * Carries print settings for an operation: whether printing is requested, printer name, page
 * range, number of copies and whether collation is requested.
 */
using System.Runtime.Serialization;

namespace SolraDex.AlyCE.LongOperationEngine
{
    [DataContract(IsReference = true)]
    public class PrintConfigRequest : BaseStartInfo
    {
        [DataMember]
        public bool IsPrintRequested { get; set; }

        [DataMember]
        public string PrinterName { get; set; }

        [DataMember]
        public int FromPage { get; set; }

        [DataMember]
        public int ToPage { get; set; }

        [DataMember]
        public int NumberOfCopies { get; set; }

        [DataMember]
        public bool IsCollatingRequest { get; set; }
    }
}
