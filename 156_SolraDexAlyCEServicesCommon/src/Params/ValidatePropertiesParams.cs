/*
 * Parameters for validating named property values of one item, given as an id and a name-to-value
 * map.
 */
using System.Collections.Generic;

namespace SolraDex.AlyCE.Services.Common.Params
{
	public class ValidatePropertiesParams : BaseParams
	{
		public string Id { get; private set; }

		public IDictionary<string, object> Properties { get; private set; }

		public ValidatePropertiesParams(string id, 
			IDictionary<string, object> properties, 
			IDictionary<string, string> additionalParams)
			: base(additionalParams)
		{
			// A null id becomes an empty string and a null map becomes an empty dictionary, so
			// neither property is ever null.
			Id = id ?? string.Empty;
			Properties = properties ?? new Dictionary<string, object>();
		}
	}
}
