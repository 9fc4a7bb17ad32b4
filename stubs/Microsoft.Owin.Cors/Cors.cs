// Stand-in for Microsoft.Owin.Cors (CorsOptions, CorsPolicyProvider, UseCors) and System.Web.Cors
// (CorsPolicy), written from the callers in this tree: answers CORS preflight requests and adds the
// Access-Control-* headers to the answers of allowed origins.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Threading.Tasks;
using Microsoft.Owin;
using Microsoft.Owin.Cors;
using System.Web.Cors;

namespace System.Web.Cors
{
    public class CorsPolicy
    {
        public CorsPolicy()
        {
            Origins = new List<string>();
            Methods = new List<string>();
            Headers = new List<string>();
            ExposedHeaders = new List<string>();
        }

        public bool AllowAnyOrigin { get; set; }
        public bool AllowAnyMethod { get; set; }
        public bool AllowAnyHeader { get; set; }
        public bool SupportsCredentials { get; set; }
        public IList<string> Origins { get; private set; }
        public IList<string> Methods { get; private set; }
        public IList<string> Headers { get; private set; }
        public IList<string> ExposedHeaders { get; private set; }
        public long? PreflightMaxAge { get; set; }
    }
}

namespace Microsoft.Owin.Cors
{
    public interface ICorsPolicyProvider
    {
        Task<CorsPolicy> GetCorsPolicyAsync(IOwinRequest request);
    }

    public class CorsPolicyProvider : ICorsPolicyProvider
    {
        public CorsPolicyProvider()
        {
            PolicyResolver = request => Task.FromResult<CorsPolicy>(null);
        }

        public Func<IOwinRequest, Task<CorsPolicy>> PolicyResolver { get; set; }

        public virtual Task<CorsPolicy> GetCorsPolicyAsync(IOwinRequest request)
        {
            return PolicyResolver(request);
        }
    }

    public class CorsOptions
    {
        public ICorsPolicyProvider PolicyProvider { get; set; }
    }

    internal sealed class CorsMiddleware : OwinMiddleware
    {
        private readonly CorsOptions _options;

        public CorsMiddleware(OwinMiddleware next, CorsOptions options) : base(next)
        {
            _options = options;
        }

        public override async Task Invoke(IOwinContext context)
        {
            var request = context.Request;
            var origin = request.Headers.Get("Origin");
            var policy = string.IsNullOrEmpty(origin) || _options.PolicyProvider == null
                ? null : await _options.PolicyProvider.GetCorsPolicyAsync(request);
            if (policy == null || !(policy.AllowAnyOrigin || policy.Origins.Contains(origin, StringComparer.OrdinalIgnoreCase)))
            {
                await Next.Invoke(context);
                return;
            }

            var headers = context.Response.Headers;
            headers.Set("Access-Control-Allow-Origin", policy.AllowAnyOrigin && !policy.SupportsCredentials ? "*" : origin);
            if (policy.SupportsCredentials) headers.Set("Access-Control-Allow-Credentials", "true");

            var requestedMethod = request.Headers.Get("Access-Control-Request-Method");
            var isPreflight = string.Equals(request.Method, "OPTIONS", StringComparison.OrdinalIgnoreCase) && !string.IsNullOrEmpty(requestedMethod);
            if (!isPreflight)
            {
                if (policy.ExposedHeaders.Count > 0) headers.Set("Access-Control-Expose-Headers", string.Join(",", policy.ExposedHeaders));
                await Next.Invoke(context);
                return;
            }

            // A preflight is answered here: 200 with what is allowed, or 400 for a method or header
            // the policy refuses.
            if (!policy.AllowAnyMethod && !policy.Methods.Contains(requestedMethod, StringComparer.OrdinalIgnoreCase))
            {
                context.Response.StatusCode = 400;
                return;
            }
            var requestedHeaders = (request.Headers.Get("Access-Control-Request-Headers") ?? string.Empty)
                .Split(new[] { ',' }, StringSplitOptions.RemoveEmptyEntries).Select(h => h.Trim()).ToList();
            if (!policy.AllowAnyHeader && requestedHeaders.Any(h => !policy.Headers.Contains(h, StringComparer.OrdinalIgnoreCase)))
            {
                context.Response.StatusCode = 400;
                return;
            }
            headers.Set("Access-Control-Allow-Methods", requestedMethod);
            if (requestedHeaders.Count > 0) headers.Set("Access-Control-Allow-Headers", string.Join(",", requestedHeaders));
            if (policy.PreflightMaxAge.HasValue)
                headers.Set("Access-Control-Max-Age", policy.PreflightMaxAge.Value.ToString(CultureInfo.InvariantCulture));
            context.Response.StatusCode = 200;
        }
    }
}

namespace Owin
{
    public static class CorsExtensions
    {
        public static IAppBuilder UseCors(this IAppBuilder app, CorsOptions options)
        {
            if (options == null) throw new ArgumentNullException("options");
            return app.Use(typeof(CorsMiddleware), options);
        }
    }
}
