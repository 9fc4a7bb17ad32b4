using Nancy;
using Nancy.Testing;

namespace SolraDex.AlyCE.Services.Controllers.Testing
{

    /// <summary>
    ///     Represents an interface to emulate a browser
    ///     Useful for integration testing.
    /// </summary>
    public interface IBrowser
    {
        /// <summary>
        ///     Executes a GET request to the given path
        /// </summary>
        /// <param name="path">Request path</param>
        /// <param name="context">Contextual information</param>
        /// <returns>BrowserResponse instance containing the response.</returns>
        IBrowserResponse Get(string path, System.Action<BrowserContext> context);

        /// <summary>
        ///     Executes a POST request to the given path
        /// </summary>
        /// <param name="path">Request path</param>
        /// <param name="context">Contextual information</param>
        /// <returns>BrowserResponse instance containing the response.</returns>
        IBrowserResponse Post(string path, System.Action<BrowserContext> context);

        /// <summary>
        ///     Executes a PUT request to the given path
        /// </summary>
        /// <param name="path">Request path</param>
        /// <param name="context">Contextual information</param>
        /// <returns>BrowserResponse instance containing the response.</returns>
        IBrowserResponse Put(string path, System.Action<BrowserContext> context);

        /// <summary>
        ///     Executes a DELETE request to the given path
        /// </summary>
        /// <param name="path">Request path</param>
        /// <param name="context">Contextual information</param>
        /// <returns>BrowserResponse instance containing the response.</returns>
        IBrowserResponse Delete(string path, System.Action<BrowserContext> context);
    }
}
