/*
 * Base for parameters keyed by a string id. Both null and empty ids throw ArgumentNullException,
 * so Id is never empty.
 */
using System;
using System.Collections.Generic;

namespace SolraDex.AlyCE.Services.Common.Params
{
	public abstract class BaseIdParams : BaseParams
	{
		public string Id { get; private set; }

		protected BaseIdParams(string id, IDictionary<string, string> additionalParams)
			: base(additionalParams)
		{
			if (String.IsNullOrEmpty(id)) throw new ArgumentNullException("id");
			Id = id;
		}
	}
}
