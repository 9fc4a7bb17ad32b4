/*
 * Update-call parameters: a required DTO and extra parameters, with nothing added to
 * BaseDTOParams.
 */
using System.Collections.Generic;

namespace SolraDex.AlyCE.Services.Common.Params
{
	public class UpdateParams : BaseDTOParams
	{
		public UpdateParams(IDTO dto, IDictionary<string, string> additionalParams)
			: base(dto, additionalParams)
		{
		}
	}
}
