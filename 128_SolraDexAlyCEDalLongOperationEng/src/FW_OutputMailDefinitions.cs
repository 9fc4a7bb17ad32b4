/*
 * Mail sub-definition that points an output definition at a mail template, with a back-reference
 * to its owner.
 */
namespace SolraDex.AlyCE.Dal.LongOperationEngine
{
	using System;

    [Obsolete("non usare", true)]
	public sealed class FW_OutputMailDefinitions
    {
	    public Guid OutputDefinitionId { get; set; }
	
	    public Guid MailTemplateId { get; set; }

	    public FW_OutputDefinitions FW_OutputDefinitions { get; set; }
    }
}
