/*
 * Property-validation parameters that add an internal id and are tagged with IInternalParams.
 */
using System;
using System.Collections.Generic;

namespace SolraDex.AlyCE.Services.Common.Params.Internals
{
	public class InternalValidatePropertiesParams : ValidatePropertiesParams, IInternalParams
	{
		public string InternalId { get; private set; }

		public InternalValidatePropertiesParams(
			string id, 
			IDictionary<string, object> properties,
			IDictionary<string, string> additionalParams,
			string internalId)
			: base (id, properties, additionalParams)
		{
			// The base constructor turns a null id into an empty string, so this stricter check
			// rejects null and empty ids that the base would accept.
			if (string.IsNullOrEmpty(id)) throw new ArgumentNullException("id");
			if (string.IsNullOrEmpty(internalId))  throw new ArgumentNullException("internalId");
			InternalId = internalId;
		}
	}
}
