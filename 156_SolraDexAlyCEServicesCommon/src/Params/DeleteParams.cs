/*
 * Delete-call parameters: a required non-empty string id plus extra parameters.
 */
using System.Collections.Generic;

namespace SolraDex.AlyCE.Services.Common.Params
{
	public class DeleteParams : BaseIdParams
	{
		public DeleteParams(string id, IDictionary<string, string> additionalParams)
			: base(id, additionalParams)
		{
		}
	}
}
