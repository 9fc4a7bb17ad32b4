/*
 * Wraps a Nancy request as IRequest whose Params hold the query-string entries as strings.
 */
using System.Collections.Generic;

using Nancy;

using SolraDex.FenriVia.WFO.Shared;

namespace SolraDex.FenriVia.WFO.Controllers
{
    internal class QueryRequest : IRequest
    {
        public IDictionary<string, string> Params { get; private set; }

        public QueryRequest(NancyContext ctx)
        {
            var packed = new Dictionary<string, string>();
            foreach (var name in ctx.Request.Query)
            {
                // The indexer yields a dynamic value, which is converted to string when passed to
                // Add.
                var value = ctx.Request.Query[name];
                packed.Add(name, value);
            }
            Params = packed;
        }
    }
}
