using System;
using Nancy.Routing;

namespace SolraDex.AlyCE.Services.Controllers.Helpers
{
    /// <summary>
    /// Helper per le routes.
    /// </summary>
    public static class RouteHelper
    {
        /// <summary>
        /// Richiama l'azione sul percorso specificato.
        /// </summary>
        /// <param name="route">Percorso</param>
        /// <param name="args">Argomenti</param>
        public static object Invoke(this Route route, object args)
        {
            if (route == null) throw new ArgumentNullException("route");
            // Blocks the calling thread until the route completes. Task.Wait rethrows a failure
            // wrapped in an AggregateException.
            System.Threading.Tasks.Task<object> temp = route.Invoke(args, System.Threading.CancellationToken.None);
            temp.Wait();
            return temp.Result;
        }
    }
}
