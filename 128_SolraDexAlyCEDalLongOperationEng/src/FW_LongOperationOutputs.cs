/*
 * Persistence row for one output of a long operation, keyed by operation id and output id. Mapper
 * copies its four data fields to and from LongOperationOutput.
 */
namespace SolraDex.AlyCE.Dal.LongOperationEngine
{
    using System;
    using System.ComponentModel.DataAnnotations;

    internal sealed class FW_LongOperationOutputs
    {
        public Guid LongOperationId { get; set; }
    
        public Guid OutputId { get; set; }
    
        public string OutputType { get; set; }
    
        public string OutputPath { get; set; }

        public bool IsRelativePath { get; set; }

        [Timestamp]
        public byte[] VersionTS { get; set; }
    }
}
