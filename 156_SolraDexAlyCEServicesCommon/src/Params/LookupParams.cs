/*
 * Lookup parameters with nothing beyond the extra string parameters held by BaseParams.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.AlyCE.Services.Common.Params
{
    public class LookupParams : BaseParams
    {
        public LookupParams(IDictionary<string, string> additionalParams)
            : base(additionalParams)
        {
        }
    }
}
