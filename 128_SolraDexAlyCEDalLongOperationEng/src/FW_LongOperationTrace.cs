/*
 * Persistence row for one trace entry of a long operation, with creation time, code, description
 * and error flag. TraceMapper copies each field to and from LongOperationTraceData.
 */
namespace SolraDex.AlyCE.Dal.LongOperationEngine
{
	using System;
    using System.ComponentModel.DataAnnotations;

	public sealed class FW_LongOperationTrace
    {
	    public Guid LongOperationId { get; set; }
	
	    public Guid TraceRowId { get; set; }

	    public DateTime CreationDate { get; set; }

	    public string TraceCode { get; set; }
	
	    public string UserDescription { get; set; }

	    public bool IsError { get; set; }

        [Timestamp]
        public byte[] VersionTS { get; set; }
    }
}
