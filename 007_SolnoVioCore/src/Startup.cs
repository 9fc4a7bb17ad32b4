/*
 * Builds the OWIN pipeline from CServerConfig. CORS comes first when enabled, and then one
 * file-backed authentication service is created and shared by every branch. Each enabled feature
 * gets a path-prefixed branch: WFO authentication feeding a Nancy host, an OAuth2 token endpoint,
 * and a domain-account token endpoint. The API base path is mapped last, with basic, optional
 * bearer and JWT authentication ahead of its own Nancy host. A request taken by a branch never
 * returns to the main pipeline, so registration order decides which branch handles overlapping
 * prefixes.
 */
using System;
using System.DirectoryServices.AccountManagement;
using System.Threading.Tasks;
using System.Web.Cors;
using Microsoft.Owin.Cors;
using Microsoft.Owin.Extensions;
using Microsoft.Owin.Security.OAuth;
using Nancy.Owin;
using Owin;
using WebApi.Shared;
using SolnoVio.Core.Authentication.Infrastructure;
using SolnoVio.Core.Authentication.Infrastructure.AD;
using SolnoVio.Core.Authentication.Infrastructure.Basic;
using SolnoVio.Core.Authentication.Infrastructure.DataBase;
using SolnoVio.Core.Authentication.Infrastructure.WsO2;
using SolnoVio.Core.Authentication.Infrastructure.Wfo;
using SolnoVio.Core.Authentication.Service;
using SolnoVio.Core.Boostrapper;

namespace SolnoVio.Core
{
    class Startup
    {
        /// <summary>
        /// Lazy, so the options are built only when CORS is enabled; the resolver runs per request
        /// and reads CServerConfig.Config each time, so the policy follows the current config.
        /// </summary>
        private static readonly Lazy<CorsOptions> CorsOptions = new Lazy<CorsOptions>(() => new CorsOptions
        {
            PolicyProvider = new CorsPolicyProvider
            {
                PolicyResolver = context =>
                {
                    var policy = new CorsPolicy();

                    if (CServerConfig.Config.CorsDomains.Equals("*") || String.IsNullOrEmpty(CServerConfig.Config.CorsDomains))
                        policy.AllowAnyOrigin = true;
                    else
                    {
                        foreach (var domain in CServerConfig.Config.CorsDomains.Split(' '))
                        {
                            policy.Origins.Add(domain);
                        }
                    }
                    policy.AllowAnyMethod = true;
                    policy.AllowAnyHeader = true;
                    // Credentials are allowed only with an explicit origin list, since browsers
                    // reject credentialed responses to a wildcard origin.
                    policy.SupportsCredentials = !policy.AllowAnyOrigin;

                    return Task.FromResult(policy);
                }
            }
        });

        public void Configuration(IAppBuilder app)
        {
            //Register CORS options to Owin application
            if (CServerConfig.Config.EnableCors)
                app.UseCors(CorsOptions.Value);
            
            // A single storage, factory and service are shared by all branches and by both Nancy
            // bootstrappers.
            var authStorage = new FileAuthStorage(CServerConfig.Config.DbAuthPath, CServerConfig.Config.DbEnvPath);
            IAuthDataFactory factory = new AuthStorageInMemory(authStorage);
            IAuthenticationService authService = new AuthenticationService(factory);
            
            #region "WFO"
            
            if (CServerConfig.Config.AuthWfoEnabled)
            {
                if (HostLog.IsDebugEnabled())
                    HostLog.Debug("WFO authentication subsistem enabled !");

                // The predicate is checked per request; StartsWithSegments matches whole segments,
                // so a base of /wfo takes /wfo and /wfo/test but not /wfox.
                app.MapWhen(
                    ctx => ctx.Request.Path.StartsWithSegments(new Microsoft.Owin.PathString(CServerConfig.Config.WfoBasePath)), builder =>
                    {
                        #region "OAuth2 BasicToken"

                        // Basic and WFO token middleware run before Nancy, so the principal is
                        // already set when modules run.
                        builder.UseBasicAuthentication(new BasicAuthenticationOptions(new BasicAuthenticationServerProvider(authService)));

                        #endregion

                        #region "Token WFO"

                        var wfoOptions = new WfoAuthenticationOptions(new WfoAuthenticationServerProvider(authService));
                        builder.UseWfoAuthentication(wfoOptions);

                        #endregion

                        #region "Owin Nancy"

                        builder.UseNancy(new NancyOptions
                        {
                            Bootstrapper = new WfoBootstrapper(factory)
                        });
                        // Called on the outer app, not the branch, at the moment the branch is
                        // built, so it marks the middleware registered on app up to this point for
                        // the Authenticate stage.
                        app.UseStageMarker(PipelineStage.Authenticate);

                        #endregion
                    });
            }

            #endregion

            #region "OAuth2"
            
            // This branch holds only the token server, and requests under its prefix reach no
            // Nancy host.
            if (CServerConfig.Config.AuthO2Enabled)
            {
                if (HostLog.IsDebugEnabled())
                    HostLog.Debug("OAuth2 authentication subsistem enabled !");

                app.MapWhen(
                    ctx => ctx.Request.Path.StartsWithSegments(new Microsoft.Owin.PathString(CServerConfig.Config.TokenEndpointBasePath)), builder =>
                    {
                        #region "OAuth2"
                        
                        // Plain HTTP is accepted only when SSL is disabled.
                        builder.UseOAuthAuthorizationServer(new OAuthAuthorizationServerOptions
                        {
                            AllowInsecureHttp = !CServerConfig.Config.EnableSSL,
                            TokenEndpointPath = new Microsoft.Owin.PathString(CServerConfig.Config.TokenEndpointBasePath),
                            AccessTokenExpireTimeSpan = CServerConfig.Config.TokenExpireTimeSpan,
                            Provider = new SimpleAuthorizationServerProvider(authService),
                            RefreshTokenProvider = new SimpleAuthorizationRefreshTokenProvider()
                        });
                        
                        #endregion

                    });
            }
            #endregion

            #region "AD token"
            
            // A Domain of "." checks local machine accounts under the machine name; any other
            // value is used as the domain name, so "CORP" gives a domain context for CORP.
            if (CServerConfig.Config.AuthAdEnabled)
            {
                if (HostLog.IsDebugEnabled())
                    HostLog.Debug("ActiveDomain authentication subsistem enabled !");

                app.MapWhen(
                    ctx => ctx.Request.Path.StartsWithSegments(new Microsoft.Owin.PathString(CServerConfig.Config.ADTokenEndpointBasePath)), builder =>
                    {
                        #region "ActiveDirectory"

                        builder.UseOAuthAuthorizationServer(new OAuthAuthorizationServerOptions
                        {
                            AllowInsecureHttp = !CServerConfig.Config.EnableSSL,
                            TokenEndpointPath = new Microsoft.Owin.PathString(CServerConfig.Config.ADTokenEndpointBasePath),
                            AccessTokenExpireTimeSpan = CServerConfig.Config.TokenExpireTimeSpan,
                            Provider = new AdAuthorizationServerProvider(authService, CServerConfig.Config.Domain.Equals(".") ? ContextType.Machine : ContextType.Domain,
                                                                         CServerConfig.Config.Domain.Equals(".") ? Environment.MachineName : CServerConfig.Config.Domain),
                            RefreshTokenProvider = new SimpleAuthorizationRefreshTokenProvider()
                        });

                        #endregion
                    });
            }
            #endregion

            #region "WebApi API"

            // Map is unconditional and moves ApiBasePath from Path into PathBase, which is why
            // HomeModule rebuilds the URL from both.
            app.Map(CServerConfig.Config.ApiBasePath, builder =>
            {

                #region "OAuth2 BasicToken"

                if (HostLog.IsDebugEnabled())
                    HostLog.Debug("Basic authentication subsistem enabled !");

                builder.UseBasicAuthentication(new BasicAuthenticationOptions(new BasicAuthenticationServerProvider(authService)));
                #endregion
                #region "OAuth2 BearerToken"

                // Bearer validation is added when either token endpoint is enabled, with
                // extractors for the bearer_token, access_token and token query values and the
                // X-Token header.
                if (CServerConfig.Config.AuthO2Enabled || CServerConfig.Config.AuthAdEnabled)
                {
                    if (HostLog.IsDebugEnabled())
                        HostLog.Debug("OAuth2 Bearer authentication subsistem enabled !");

                    builder.UseOAuthBearerAuthentication(new OAuthBearerAuthenticationOptions
                    {
                        Provider = new OAuthTokenProvider(
                            req => req.Query.Get("bearer_token"),
                            req => req.Query.Get("access_token"),
                            req => req.Query.Get("token"),
                            req => req.Headers.Get("X-Token"))
                    });
                }
                #endregion
                #region "WSO2 Jwt Token"

                // Issuer validation is forced on, with a fixed issuer.
                if (CServerConfig.Config.AuthJwtEnabled)
                {
                    if (HostLog.IsDebugEnabled())
                        HostLog.Debug("WsO2 JWT authentication subsistem enabled !");

                    builder.UseWsO2Authentication(new WsO2AuthenticationOptions(new WsO2AuthenticationServerProvider(authService))
                        {
                            ValidateIssuer = true,
                            ValidIssuer = "wso2.org/products/am"
                        });
                }
                #endregion

                #region "Owin Nancy"

                // Nancy comes last, so it sees whatever identity the middleware above has set.
                builder.UseNancy(new NancyOptions
                {
                    Bootstrapper = new WebApiBootstrapper(factory)
                });
                app.UseStageMarker(PipelineStage.Authenticate);

                #endregion
            });
            #endregion
        }
    }
}
