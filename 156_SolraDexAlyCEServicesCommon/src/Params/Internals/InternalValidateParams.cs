/*
 * Validate parameters extended with a string id and an internal id, tagged with IInternalParams.
 * The base constructor checks the DTO first, then id, then internalId, and each throws
 * ArgumentNullException when it is missing or empty.
 */
using System;
using System.Collections.Generic;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.AlyCE.Services.Common.Params.Internals
{
	public class InternalValidateParams : ValidateParams, IInternalParams
	{
		public string Id { get; private set; }

        public string InternalId { get; private set; }

		public InternalValidateParams(
			IDTO dto,
			IDictionary<string, string> additionalParams,
			string id,
			string internalId)
			: base (dto, additionalParams)
		{
			if (string.IsNullOrEmpty(id)) throw new ArgumentNullException("id");
			if (string.IsNullOrEmpty(internalId)) throw new ArgumentNullException("internalId");
			Id = id;
            InternalId = internalId;
		}
	}
}
