/*
 * Create-call parameters with nothing added to BaseDTOParams: a required DTO plus extra
 * parameters.
 */
using System.Collections.Generic;

namespace SolraDex.AlyCE.Services.Common.Params
{
	public class CreateParams : BaseDTOParams
	{
		public CreateParams(IDTO dto, IDictionary<string, string> additionalParams)
			: base(dto, additionalParams)
		{
		}
	}
}
