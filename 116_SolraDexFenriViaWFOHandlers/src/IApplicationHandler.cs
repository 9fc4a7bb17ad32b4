/*
 * Declares the handler contracts for entity reads, action responses and federation metadata, and
 * the responses they return. Each response pairs an HTTP status with a content type and a string
 * body. JSON, XML and message responses start as 200 OK, while error and exception responses start
 * as 400 Bad Request.
 */
namespace SolraDex.FenriVia.WFO.Handlers
{
    using System;
    using System.Net;
    using SolraDex.FenriVia.WFO.Shared;

    public interface IApplicationHandler : IAsyncHandleEvent
    {
        string Version { get; }

        IResponse GetEntity(IRequest request);

        IResponse GetEntityList(IRequest request);
    }

    public interface IActionHandler
    {
        IResponse GetActionResponseById(IRequest request);

        IResponse DeleteActionResponseById(IRequest request);
    }

    public interface IFederationHandler
    {
        IResponse GetEntitiesStructure(IRequest request);

        IResponse GetApplicationEvents(IRequest request);

        IResponse GetServices(IRequest request);

        IResponse GetAttributeStructure(IRequest request);
    }

    /// <summary>
    /// Status has a public setter, so a caller can replace the status that each subclass
    /// constructor assigns. ToString joins status, content type and body into one string.
    /// </summary>
    public abstract class BaseApplicationResponse : IResponse
    {
        public HttpStatusCode Status { get; set; }

        public abstract string ContentType { get; }

        public abstract string Content { get; }

        public override string ToString()
        {
            return string.Format("Done: {0}, ContentType: {1}, Content: {2}", Status, ContentType, Content);
        }
    }

    public class JsonResponse : BaseApplicationResponse
    {
        private readonly string _json;
        public JsonResponse(string json)
        {
            // A null body becomes an empty string, so Content never returns null.
            _json = json ?? string.Empty;
            Status = HttpStatusCode.OK;
        }

        public override string ContentType
        {
            get { return "application/json"; }
        }

        public override string Content
        {
            get { return _json; }
        }
    }

    public class XmlResponse : BaseApplicationResponse
    {
        private readonly string _xml;

        public XmlResponse(string xml)
        {
            // A null body is replaced the same way as in JsonResponse.
            _xml = xml ?? string.Empty;
            Status = HttpStatusCode.OK;
        }

        public override string ContentType
        {
            get { return "application/xml"; }
        }

        public override string Content
        {
            get { return _xml; }
        }
    }

    public class MessageResponse : BaseApplicationResponse
    {
        private readonly string _message;

        public MessageResponse(string message)
        {
            // The message is sent as text/html, with the same null-to-empty rule.
            _message = message ?? string.Empty;
            Status = HttpStatusCode.OK;
        }

        public override string ContentType
        {
            get { return "text/html"; }
        }

        public override string Content
        {
            get { return _message; }
        }
    }

    public class ErrorResponse : BaseApplicationResponse
    {
        private readonly string _error;

        public ErrorResponse(string error)
        {
            // An empty message is also rejected, with ArgumentNullException, so every error
            // response carries text.
            if (string.IsNullOrEmpty(error))
            {
                throw new ArgumentNullException("error");
            }

            _error = error;
            Status = HttpStatusCode.BadRequest;
        }

        public override string ContentType
        {
            get { return "text/html"; }
        }

        public override string Content
        {
            get { return _error; }
        }
    }

    public class ExceptionResponse : BaseApplicationResponse
    {
        private readonly Exception _ex;

        public ExceptionResponse(Exception ex)
        {
            if (ex == null)
            {
                throw new ArgumentNullException("ex");
            }

            _ex = ex;
            Status = HttpStatusCode.BadRequest;
        }

        public override string ContentType
        {
            get { return "text/html"; }
        }

        /// <summary>
        /// Only the exception's Message becomes the body; the stack trace and any inner exceptions
        /// are left out.
        /// </summary>
        public override string Content
        {
            get { return _ex.Message; }
        }
    }
}
