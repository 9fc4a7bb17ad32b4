/*
 * Job-status query parameters keyed by a Guid. Unlike BaseIdParams, the id is not checked, so
 * Guid.Empty is accepted.
 */
using System;
using System.Collections.Generic;

namespace SolraDex.AlyCE.Services.Common.Params
{
    public class GetJobStatusParams : BaseParams
	{
		public Guid Id { get; private set; }

		public GetJobStatusParams(Guid id, IDictionary<string, string> additionalParams)
			: base(additionalParams)
        {
            Id = id;
        }
    }
}
