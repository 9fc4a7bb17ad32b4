/*
 * Export sub-definition of an output: an export type with its parameters held as a string.
 */
namespace SolraDex.AlyCE.Dal.LongOperationEngine
{
	using System;

    [Obsolete("non usare", true)]
	public sealed class FW_OutputExportDefinitions
    {

	    public Guid OutputDefinitionId { get; set; }
	
	    public string ExportType { get; set; }
	
	    public string Parameters { get; set; }
    }
}
