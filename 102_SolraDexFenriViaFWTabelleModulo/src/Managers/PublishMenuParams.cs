/*
 * Parameters for PublishProcedure, carrying only the request's additional parameters through to
 * BaseParams.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.Services.Common.Params;

namespace SolraDex.FenriVia.FW_TabelleModulo.Managers
{
    public class PublishMenuParams : BaseParams
    {
        public PublishMenuParams(IDictionary<string, string> additionalParams)
            : base(additionalParams)
        {
        }

    }
}
