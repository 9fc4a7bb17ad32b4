/*
 * Extension methods that add the Basic, Wfo or WsO2 authentication middleware to an OWIN pipeline.
 * Each passes its options object to the middleware and returns the builder, so calls can be
 * chained.
 */
using SolnoVio.Core.Authentication.Infrastructure.Basic;
using SolnoVio.Core.Authentication.Infrastructure.Wfo;
using SolnoVio.Core.Authentication.Infrastructure.WsO2;

using Owin;

namespace Owin
{
    public static class BasicAuthenticationExtensions
    {
        public static IAppBuilder UseBasicAuthentication(this IAppBuilder app, BasicAuthenticationOptions options)
        {
            // Position in the pipeline follows call order, so this middleware sees requests before
            // any component registered after it.
            return app.Use<BasicAuthenticationMiddleware>(options);
        }
    }

    public static class WfoAuthenticationExtensions
    {
        public static IAppBuilder UseWfoAuthentication(this IAppBuilder app, WfoAuthenticationOptions options)
        {
            return app.Use<WfoAuthenticationMiddleware>(options);
        }
    }

    public static class WsO2AuthenticationExtensions
    {
        public static IAppBuilder UseWsO2Authentication(this IAppBuilder app, WsO2AuthenticationOptions options)
        {
            return app.Use<WsO2AuthenticationMiddleware>(options);
        }
    }    
}
