/*
 * Root of the parameter classes, holding extra string key-value pairs; a null dictionary is
 * replaced by an empty one, so AdditionalParams is never null.
 */
using System.Collections.Generic;

namespace SolraDex.AlyCE.Services.Common.Params
{
	public abstract class BaseParams
	{
		public IDictionary<string, string> AdditionalParams { get; private set; }

		protected BaseParams(IDictionary<string, string> additionalParams)
		{
            AdditionalParams = additionalParams ?? new Dictionary<string, string>();
		}
	}
}
