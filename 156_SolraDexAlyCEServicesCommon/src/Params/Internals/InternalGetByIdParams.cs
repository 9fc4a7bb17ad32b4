/*
 * Get-by-id parameters that also carry an internal id and are tagged with IInternalParams. The id
 * is checked in the base constructor first, then internalId; a null or empty value throws
 * ArgumentNullException.
 */
using System;
using System.Collections.Generic;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.AlyCE.Services.Common.Params.Internals
{
	public class InternalGetByIdParams : GetByIdParams, IInternalParams
	{
		public string InternalId { get; private set; }

		public InternalGetByIdParams(
			string id,
			IDictionary<string, string> additionalParams,
			string internalId)
			: base(id, additionalParams)
		{
			if(string.IsNullOrEmpty(internalId)) throw new ArgumentNullException("internalId");
            InternalId = internalId;
		}
	}
}
