/*
 * Holds the output request for an operation: report settings, preview mode and the output folders
 * that working-folder initialization fills in and checks.
 */
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace SolraDex.AlyCE.LongOperationEngine
{
    [DataContract(IsReference = true)]
    public class OutputConfigRequest : BaseStartInfo
    {
        [DataMember]
        public bool IsReportOutputRequested { get; set; }

        [DataMember]
        public string ReportName { get; set; }

        [DataMember]
        public bool IsPreviewOnly { get; set; }

        /// <summary>
        /// Set true only when every output path passed verification. While true, later
        /// initialization skips the path checks.
        /// </summary>
        [DataMember]
        public bool IsPathValidated { get; set; }

        [DataMember]
        public ReportFormat ReportFormat { get; set; }

        /// <summary>
        /// May arrive null or empty. Initialization then creates it and adds a default folder, and
        /// relative entries are rewritten in place to rooted paths.
        /// </summary>
        [DataMember]
        public IList<string> OutputPaths { get; set; }
    }
}
