/*
 * Create parameters whose DTO must be an IJobDTO. JobDTO casts the stored DTO back, and this
 * succeeds because only this constructor sets it.
 */
using System.Collections.Generic;

namespace SolraDex.AlyCE.Services.Common.Params
{
	public class CreateJobParams : BaseDTOParams
	{
		public IJobDTO JobDTO
		{
			get { return (IJobDTO)DTO; }
		}

		public CreateJobParams(IJobDTO dto, IDictionary<string, string> additionalParams)
			: base(dto, additionalParams)
		{
		}
	}
}
