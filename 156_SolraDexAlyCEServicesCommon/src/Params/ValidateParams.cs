/*
 * Validation parameters that carry a required DTO and extra parameters; InternalValidateParams
 * derives from this class to add identifiers.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.AlyCE.Services.Common.Params
{
	public class ValidateParams : BaseDTOParams
	{
		public ValidateParams(IDTO dto, IDictionary<string, string> additionalParams)
			: base(dto, additionalParams)
		{
		}
	}
}
