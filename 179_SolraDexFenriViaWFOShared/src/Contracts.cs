using System;
using System.Collections.Generic;
using System.Threading.Tasks;
using System.Threading.Tasks.Dataflow;

namespace SolraDex.FenriVia.WFO.Shared
{
    /// <summary>
    /// A WFO request: the named parameters taken from the query or the form of the HTTP call.
    /// </summary>
    public interface IRequest
    {
        IDictionary<string, string> Params { get; }
    }

    /// <summary>
    /// What a WFO handler answers: the HTTP status, the content (the text of the body, which the
    /// controllers turn into a Nancy Response) and its content type.
    /// </summary>
    public interface IResponse
    {
        System.Net.HttpStatusCode Status { get; }

        string Content { get; }

        string ContentType { get; }
    }

    /// <summary>
    /// Handles an application event in the background, after the HTTP call has been answered;
    /// CanHandleEvent checks the request first and gives the answer of the HTTP call.
    /// </summary>
    public interface IAsyncHandleEvent
    {
        IResponse CanHandleEvent(IRequest request);

        Task HandleEventAsync(IRequest request);
    }

    /// <summary>
    /// A request queued on the data flow bus, with the handler that processes it.
    /// </summary>
    public interface IDataBusRequest : IRequest
    {
        IAsyncHandleEvent Handler { get; }
    }

    /// <summary>
    /// The bus on which WFO modules queue requests for background processing.
    /// </summary>
    public interface IDataFlowBus : IDisposable
    {
        BufferBlock<IRequest> GetBuffer();
    }
}
