/*
 * Print sub-definition giving the printer name used for one output definition.
 */
namespace SolraDex.AlyCE.Dal.LongOperationEngine
{
	using System;

    [Obsolete("non usare", true)]
	public sealed class FW_OutputPrintDefinitions
    {
	    public Guid OutputDefinitionId { get; set; }
	
	    public string PrinterName { get; set; }
    }
}
