// Stand-in for the Nancy.Owin adapter (NancyOptions, UseNancy, GetOwinEnvironment), written from the
// callers in this tree: each OWIN request becomes a Nancy request, and the Nancy response is written
// back to the OWIN environment. The environment stays reachable from the Nancy context.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Threading;
using System.Threading.Tasks;
using Nancy;
using Nancy.Bootstrapper;
using Nancy.Owin;
using AppFunc = System.Func<System.Collections.Generic.IDictionary<string, object>, System.Threading.Tasks.Task>;

namespace Nancy.Owin
{
    public class NancyOptions
    {
        public NancyOptions()
        {
            Bootstrapper = new DefaultNancyBootstrapper();
        }

        public INancyBootstrapper Bootstrapper { get; set; }
    }

    public static class NancyContextExtensions
    {
        /// <summary>The OWIN environment of the request, or null outside OWIN.</summary>
        public static IDictionary<string, object> GetOwinEnvironment(this NancyContext context)
        {
            object environment;
            return context.Items.TryGetValue(NancyMiddleware.RequestEnvironmentKey, out environment) ? environment as IDictionary<string, object> : null;
        }
    }

    public static class NancyMiddleware
    {
        public const string RequestEnvironmentKey = "OWIN_REQUEST_ENVIRONMENT";

        public static Func<AppFunc, AppFunc> UseNancy(NancyOptions options = null)
        {
            options = options ?? new NancyOptions();
            var engine = options.Bootstrapper.GetEngine();
            return next => async environment =>
            {
                var headers = (IDictionary<string, string[]>)environment["owin.RequestHeaders"];
                var url = new Url
                {
                    Scheme = (string)environment["owin.RequestScheme"],
                    BasePath = (string)environment["owin.RequestPathBase"] ?? string.Empty,
                    Path = string.IsNullOrEmpty((string)environment["owin.RequestPath"]) ? "/" : (string)environment["owin.RequestPath"],
                    Query = string.IsNullOrEmpty((string)environment["owin.RequestQueryString"]) ? string.Empty : "?" + environment["owin.RequestQueryString"]
                };
                string[] host;
                if (headers.TryGetValue("Host", out host) && host.Length > 0)
                {
                    var parts = host[0].Split(':');
                    url.HostName = parts[0];
                    int port;
                    if (parts.Length > 1 && int.TryParse(parts[1], out port)) url.Port = port;
                }
                var body = new MemoryStream();
                var input = environment.ContainsKey("owin.RequestBody") ? environment["owin.RequestBody"] as Stream : null;
                if (input != null) await input.CopyToAsync(body);
                object remoteIp;
                environment.TryGetValue("server.RemoteIpAddress", out remoteIp);
                var request = new Request((string)environment["owin.RequestMethod"], url, new RequestStream(body.ToArray()),
                    headers.ToDictionary(h => h.Key, h => (IEnumerable<string>)h.Value), remoteIp as string);

                object token;
                var cancellation = environment.TryGetValue("owin.CallCancelled", out token) && token is CancellationToken ? (CancellationToken)token : CancellationToken.None;
                var context = await engine.HandleRequest(request, c =>
                {
                    c.Items[RequestEnvironmentKey] = environment;
                    return c;
                }, cancellation);
                using (context)
                {
                    var response = context.Response ?? new Response { StatusCode = HttpStatusCode.NotFound };
                    environment["owin.ResponseStatusCode"] = (int)response.StatusCode;
                    if (response.ReasonPhrase != null) environment["owin.ResponseReasonPhrase"] = response.ReasonPhrase;
                    var responseHeaders = (IDictionary<string, string[]>)environment["owin.ResponseHeaders"];
                    foreach (var header in response.Headers)
                        responseHeaders[header.Key] = new[] { header.Value };
                    if (response.ContentType != null) responseHeaders["Content-Type"] = new[] { response.ContentType };
                    response.Contents((Stream)environment["owin.ResponseBody"]);
                }
            };
        }
    }
}

namespace Owin
{
    public static class AppBuilderExtensions
    {
        public static IAppBuilder UseNancy(this IAppBuilder builder, NancyOptions options = null)
        {
            return builder.Use(NancyMiddleware.UseNancy(options));
        }
    }
}
