using System.Collections.Generic;
using Nancy;

namespace SolraDex.AlyCE.Services.Controllers.Testing
{

    /// <summary>
    ///     Contains the response to a request from the <see cref="IBrowser"/>.
    /// </summary>
    public interface IBrowserResponse
    {
        /// <summary>
        ///     Gets the status code of the response
        /// </summary>
        HttpStatusCode StatusCode { get; }

        /// <summary>
        ///     Gets the content type of the response
        /// </summary>
        string ContentType { get; }

        /// <summary>
        ///     Gets the dictionary of any returned headers
        /// </summary>
        IDictionary<string, string> Headers { get; }

        /// <summary>
        ///     Gets the body of the response.
        /// </summary>
        IBodyWrapper Body { get; }
    }
}
