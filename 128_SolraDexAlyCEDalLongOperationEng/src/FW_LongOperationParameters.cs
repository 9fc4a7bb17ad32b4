/*
 * Persistence row holding a long operation's parameters as text. It stores the startup parameter's
 * type name, assembly name and serialized XML, plus the serialized query, print and output
 * configurations that Mapper writes and reads.
 */
namespace SolraDex.AlyCE.Dal.LongOperationEngine
{
    using System;
    using System.ComponentModel.DataAnnotations;

    internal sealed class FW_LongOperationParameters
    {
        public Guid LongOperationId { get; set; }
    
        
        public string OperationParamType { get; set; }

        public string ParametersData { get; set; }

        public string AssemblyName { get; set; }
    
        public string QueryConfig { get; set; }
    
        public string PrintConfig { get; set; }

        public string OutputConfig { get; set; }

        [Timestamp]
        public byte[] VersionTS { get; set; }
    }
}
