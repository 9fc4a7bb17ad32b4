/*
 * Parameters for a fetch by string id. They inherit the non-empty id check from BaseIdParams and
 * add nothing.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.AlyCE.Services.Common.Params
{
    public class GetByIdParams : BaseIdParams
    {
        public GetByIdParams(string id, IDictionary<string, string> additionalParams)
           : base(id, additionalParams)
        {
        }
    }
}
