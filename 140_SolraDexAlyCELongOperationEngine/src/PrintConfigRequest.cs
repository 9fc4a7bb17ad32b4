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

        public int FromPage { get; set; }

        public int ToPage { get; set; }

        public int NumberOfCopies { get; set; }

        public bool IsCollatingRequest { get; set; }
    }
}
