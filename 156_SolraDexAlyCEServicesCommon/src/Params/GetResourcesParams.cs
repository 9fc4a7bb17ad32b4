/*
 * Parameters that name a resource set by Guid; the id is stored unchecked, so Guid.Empty passes
 * through.
 */
using System;
using System.Collections.Generic;

namespace SolraDex.AlyCE.Services.Common.Params {
    public class GetResourcesParams : BaseParams {
        public Guid Id { get; private set; }

        public GetResourcesParams(Guid id, IDictionary<string, string> additionalParams)
           : base(additionalParams) {
            Id = id;
        }
    }
}
