using System;
using Nancy;

namespace SolraDex.AlyCE.Services.Common.Exceptions
{
    /// <summary>
    /// An error that the controllers turn into a response with this status code and the message as
    /// its body.
    /// </summary>
    public abstract class BaseHttpException : Exception
    {
        protected BaseHttpException(HttpStatusCode statusCode, string message, Exception innerException = null)
            : base(message, innerException)
        {
            StatusCode = statusCode;
        }

        public HttpStatusCode StatusCode { get; private set; }
    }

    /// <summary>
    /// 400 Bad Request: the request is not valid.
    /// </summary>
    public class BadRequestException : BaseHttpException
    {
        public BadRequestException()
            : base(HttpStatusCode.BadRequest, "Bad Request")
        {
        }

        public BadRequestException(string message)
            : base(HttpStatusCode.BadRequest, message)
        {
        }

        public BadRequestException(string message, Exception innerException)
            : base(HttpStatusCode.BadRequest, message, innerException)
        {
        }
    }

    /// <summary>
    /// 404 Not Found: the resource does not exist.
    /// </summary>
    public class NotFoundException : BaseHttpException
    {
        public NotFoundException(string message)
            : base(HttpStatusCode.NotFound, message)
        {
        }

        public NotFoundException(string message, Exception innerException)
            : base(HttpStatusCode.NotFound, message, innerException)
        {
        }
    }

    /// <summary>
    /// 403 Forbidden: the caller may not run the request (claims, licence, version).
    /// </summary>
    public class ForbiddenException : BaseHttpException
    {
        public ForbiddenException(string message)
            : base(HttpStatusCode.Forbidden, message)
        {
        }
    }

    /// <summary>
    /// 409 Conflict: the request clashes with the resource's state.
    /// </summary>
    public class ConflictException : BaseHttpException
    {
        public ConflictException(string message)
            : base(HttpStatusCode.Conflict, message)
        {
        }
    }

    /// <summary>
    /// 405 Method Not Allowed: the resource does not offer the operation.
    /// </summary>
    public class MethodNotAllowedException : BaseHttpException
    {
        public MethodNotAllowedException()
            : base(HttpStatusCode.MethodNotAllowed, "Method Not Allowed")
        {
        }

        public MethodNotAllowedException(string message)
            : base(HttpStatusCode.MethodNotAllowed, message)
        {
        }
    }

    /// <summary>
    /// 500 Internal Server Error: the operation failed on the server.
    /// </summary>
    public class InternalServerErrorException : BaseHttpException
    {
        public InternalServerErrorException(string message)
            : base(HttpStatusCode.InternalServerError, message)
        {
        }
    }

    /// <summary>
    /// 501 Not Implemented: the operation is not implemented for this kind of request.
    /// </summary>
    public class NotImplementedOpException : BaseHttpException
    {
        public NotImplementedOpException(string message)
            : base(HttpStatusCode.NotImplemented, message)
        {
        }
    }
}
