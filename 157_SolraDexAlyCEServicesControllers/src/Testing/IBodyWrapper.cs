using System.IO;
using Nancy;
using Nancy.IO;

namespace SolraDex.AlyCE.Services.Controllers.Testing
{

    /// <summary>
    ///     Wraps a response body.
    /// </summary>
    public interface IBodyWrapper
    {
        /// <summary>
        ///     Gets the body as a string.
        /// </summary>
        string AsString();

        /// <summary>
        ///     Gets the body as a stream.
        /// </summary>
        Stream AsStream();
    }
}
