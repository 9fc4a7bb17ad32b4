/*
 * Search parameters that wrap a search group DTO; a null group throws ArgumentNullException, so
 * SearchDTO is never null after construction.
 */
using System;
using System.Collections.Generic;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.AlyCE.Services.Common.Params
{
	public class SearchParams : BaseParams
	{
		public SearchGroupDTO SearchDTO { get; private set; }

		public SearchParams(
			SearchGroupDTO searchDTO,
			IDictionary<string, string> additionalParams)
			: base(additionalParams)
		{
			if (searchDTO == null) throw new ArgumentNullException("searchDTO");
			SearchDTO = searchDTO;
		}
	}
}
