/*
 * Wraps a Nancy request as IRequest, filling Params from the body through FormHelper in the
 * constructor. The bus variant also carries an IAsyncHandleEvent handler passed in by the caller.
 */
using System.Collections.Generic;

using Nancy;

using SolraDex.FenriVia.WFO.Shared;

namespace SolraDex.FenriVia.WFO.Controllers
{
    internal class FormRequest : IRequest
    {
        public IDictionary<string, string> Params { get; private set; }

        public FormRequest(NancyContext ctx)
        {
            Params = FormHelper.TakeParamsFromRequest(ctx);
        }
    }

    internal class FormBusRequest : IDataBusRequest, IRequest
    {
        public IDictionary<string, string> Params { get; private set; }

        public FormBusRequest(NancyContext ctx, IAsyncHandleEvent handler)
        {
            // Parsing errors from FormHelper propagate out of this constructor.
            Params = FormHelper.TakeParamsFromRequest(ctx);
            Handler = handler;
        }

        public IAsyncHandleEvent Handler { get; private set; }
    }
}
