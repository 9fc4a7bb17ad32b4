/*
 * Describes one produced output: the Guid RemoveOutput matches on, its path, whether that path is
 * relative, and its type.
 */
using System;
using System.Runtime.Serialization;

namespace SolraDex.AlyCE.LongOperationEngine
{
    [DataContract]
    public class LongOperationOutput
    {
        [DataMember]
        public Guid OutputId { get; set; }

        [DataMember]
        public string OutputPath { get; set; }

        [DataMember]
        public bool IsRelativePath { get; set; }

        [DataMember]
        public string OutputType { get; set; }
    }
}
