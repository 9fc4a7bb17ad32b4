/*
 * Persistence row linking a parent long operation to one child operation, with an index for
 * ordering. The type and both navigation links are marked obsolete, so code that uses them gets
 * compiler warnings.
 */
namespace SolraDex.AlyCE.Dal.LongOperationEngine
{
    using System;
    using System.ComponentModel.DataAnnotations;
    
    [System.Obsolete("non supportato")]
    internal sealed class FW_LongOperationChild
    {
        public Guid MasterNotificationId { get; set; }
    
        public Guid LongOperationId { get; set; }
    
        public int OrderIndex { get; set; }

        [System.Obsolete("non supportato")]
        public FW_LongOperations Child { get; set; }
    
        [System.Obsolete("non supportato")]
        public FW_LongOperations Parent { get; set; }

        [Timestamp]
        public byte[] VersionTS { get; set; }
    }
}
