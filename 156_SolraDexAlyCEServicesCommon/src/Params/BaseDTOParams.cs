/*
 * Base for operation parameters built around a DTO. The constructor throws ArgumentNullException
 * for a null DTO before storing it, so DTO is never null.
 */
using System;
using System.Collections.Generic;

namespace SolraDex.AlyCE.Services.Common.Params
{
	public abstract class BaseDTOParams : BaseParams
	{
		public IDTO DTO { get; private set; }

		protected BaseDTOParams(IDTO dto, IDictionary<string, string> additionalParams)
			: base(additionalParams)
		{
			if (dto == null) throw new ArgumentNullException("dto");
            DTO = dto;
        }
	}
}
