/*
 * Runs requests in process against Nancy modules through Nancy.Testing's Browser, and returns each
 * result as an IBrowserResponse. The nested bootstrapper registers a fixed set of controllers plus
 * the configurator's modules, a mock storage provider, gzip for XML, and a resolver that supplies
 * no metadata. Before each request it builds a test claims principal from the Basic Authorization
 * header and the Authorization-Scope header. It stores that principal in an OWIN-style environment
 * dictionary in ctx.Items.
 */
using System;
using System.Collections.Generic;
using System.Data.Common;
using System.Diagnostics;
using System.Linq;
using System.Security.Claims;
using System.Security.Principal;
using System.Text;
using Nancy;
using Nancy.Bootstrapper;
using Nancy.Gzip;
using Nancy.Metadata.Modules;
using Nancy.Testing;
using Nancy.TinyIoc;
using SolraDex.AlyCE.Common.Configuration;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Shared.Diagnostics;
using WebApi.Shared;

namespace SolraDex.AlyCE.Services.Controllers.Testing
{
  public class NancyBrowser
    : IBrowser
  {
    private readonly Browser _browser;

    public NancyBrowser(ITestConfigurator configurator)
    {
      // The configurator supplies both the extra modules and the claim values used later by
      // ExtractFakeClaimsPrincipal.
      var b = new TestBootstrapper(configurator);
      _browser = new Browser(b);
    }

    public IBrowserResponse Get(string path, Action<BrowserContext> context)
    {
      var resp = _browser.Get(path, context);

      return new NancyBrowserResponse(resp);
    }

    public IBrowserResponse Post(string path, Action<BrowserContext> context)
    {
      var resp = _browser.Post(path, context);

      return new NancyBrowserResponse(resp);
    }

    public IBrowserResponse Put(string path, Action<BrowserContext> context)
    {
      var resp = _browser.Put(path, context);

      return new NancyBrowserResponse(resp);
    }

    public IBrowserResponse Delete(string path, Action<BrowserContext> context)
    {
      var resp = _browser.Delete(path, context);

      return new NancyBrowserResponse(resp);
    }

    private class TestBootstrapper
      : ConfigurableBootstrapper
    {
      private readonly ITestConfigurator _configurator;

      public TestBootstrapper(ITestConfigurator configurator)
        : base(with =>
        {
          // Automatic registrations are off, so the container holds only what is registered
          // explicitly here and in the overrides below.
          with.DisableAutoRegistrations();
          with.Modules(new[] { typeof(LookupController), typeof(JobController), typeof(NotifyController), typeof(ThesaurusController), typeof(ResourceMetaController) });

          // Each configurator module is added after the five fixed controllers.
          var modules = configurator.GetModules();
          foreach (var module in modules)
            with.Modules(new[] { module });
        })
      {
        _configurator = configurator;
      }

      protected override void ConfigureApplicationContainer(TinyIoCContainer container)
      {
        base.ConfigureApplicationContainer(container);
        // This registration follows the base container setup, so controllers that need
        // IStorageProvider receive MockStorageProvider.
        container.Register<IStorageProvider, MockStorageProvider>();
      }

      protected override void ApplicationStartup(TinyIoCContainer container, IPipelines pipelines)
      {
        var settings = new GzipCompressionSettings();
        // Responses of type application/xml are also compressed when the client accepts gzip.
        settings.MimeTypes.Add("application/xml");
        GzipCompression.EnableGzipCompression(pipelines, settings);

        container.Register<IMetadataModuleResolver, NoMetadataModuleResolver>();

        base.ApplicationStartup(container, pipelines);

        // The handler returns null so that routing goes on. The principal may be null, and it is
        // stored under "server.User" either way, so code that reads the environment must handle a
        // missing user.
        pipelines.BeforeRequest += ctx =>
        {
          var principal = ExtractFakeClaimsPrincipal(ctx);
          IDictionary<string, object> environment = new Dictionary<string, object>();
          environment.Add("server.User", principal);
          ctx.Items.Add("OWIN_REQUEST_ENVIRONMENT", environment);
          return null;
        };
      }

      /// <summary>
      /// Only the user webapiadmin gets a principal; an absent header or any other user gives null.
      /// </summary>
      private IPrincipal ExtractFakeClaimsPrincipal(NancyContext ctx)
      {
        if (ctx == null)
          throw new ArgumentNullException("ctx");

        var user = ExtractUser(ctx);
        if (user == null)
          return null;

        // String.Equals compares ordinally and case-sensitively, so "WebApiAdmin" is rejected.
        if (!String.Equals("webapiadmin", user))
        {
          var logger = FrameworkServices.FwLogger;
          if (logger.IsInfoEnabled())
            logger.Info("Only 'webapiadmin' allowed, '{0}' detected", user);
          return null;
        }

        IList<Claim> claims = new List<Claim>();
        claims.Add(new Claim("webapi:infrastructure:role", "admin,user"));
        claims.Add(new Claim("webapi:application_user", _configurator.UtenteApplicativo));
        claims.Add(new Claim("webapi:id_default_azienda", _configurator.IdAziendaDefault));

        string scope;
        // The connection-string and scope claims are added only when the scope in the path matches
        // the Authorization-Scope header.
        var connectionString = ExtractConnectionString(ctx, out scope);
        if (!String.IsNullOrEmpty(connectionString))
        {
          claims.Add(new Claim("webapi:connection_string", connectionString));
          Debug.Assert(!String.IsNullOrEmpty(scope), "!String.IsNullOrEmpty(scope)");
          claims.Add(new Claim("webapi:authentication:scope", scope));
        }

        IIdentity identity = new ClaimsIdentity(claims, "TestWebApi");
        return new ClaimsPrincipal(identity);
      }

      /// <summary>
      /// Takes the Base64 token after "Basic ", decodes it as ISO-8859-1, and returns the text
      /// before the first ':'.
      /// </summary>
      private static string ExtractUser(NancyContext ctx)
      {
        if (ctx == null)
          throw new ArgumentNullException("ctx");

        var headers = ctx.Request.Headers;
        var authorization = headers.Authorization;
        if (authorization == null || !authorization.StartsWith("Basic"))
          return null;

        var token = authorization.Substring("Basic ".Length).Trim();
        var encoding = Encoding.GetEncoding("iso-8859-1");
        var credentials = encoding.GetString(Convert.FromBase64String(token));
        var separator = credentials.IndexOf(':');
        return credentials.Substring(0, separator);
      }

      /// <summary>
      /// The scope is the path segment after "v1/". For "/api/v1/scope1/jobs", IndexOf gives 5,
      /// start is 5+2+1=8, and the segment is "scope1".
      /// </summary>
      private static string ExtractConnectionString(NancyContext ctx, out string scope)
      {
        if (ctx == null)
          throw new ArgumentNullException("ctx");

        var request = ctx.Request;
        string path = request.Path;
        var start = path.IndexOf("v1", StringComparison.Ordinal) + "v1".Length + 1;
        path = path.Substring(start);
        var pathScope = path.Substring(0, path.IndexOf('/'));

        var headers = request.Headers;
        // A missing header gives an empty array, so scope becomes null; more than one value makes
        // SingleOrDefault throw.
        var scopes = headers["Authorization-Scope"] ?? new string[0];
        scope = scopes.SingleOrDefault();
        // On a mismatch, scope still carries the header value, but no connection string is
        // returned.
        if (!String.Equals(pathScope, scope))
          return null;

        var connection = ConnectionInfoSettings.Connections["AlyCE"];
        if (connection == null)
        {
          var message = String.Format("Invalid session: ConnectionString null for ConnectionStringName '{0}'", "AlyCE");
          throw new ArgumentException(message, "ctx");
        }

        // The connection string is built through the SqlClient provider factory from the server,
        // catalog, user and password of the "AlyCE" connection settings.
        var factory = DbProviderFactories.GetFactory("System.Data.SqlClient");
        var builder = factory.CreateConnectionStringBuilder();
        Debug.Assert(builder != null, "builder != null");
        builder["Server"] = connection.Server;
        builder["Initial Catalog"] = connection.Catalog;
        builder["User ID"] = connection.User;
        builder["password"] = connection.Password;
        return builder.ConnectionString;
      }

      private class MockStorageProvider
        : IStorageProvider
      {
        /// <summary>
        /// Returns webapiadmin for any non-empty user list and an empty list otherwise; a null
        /// scope throws.
        /// </summary>
        public IList<string> GetWebApiUsers(string[] alyanteUsers, string scope)
        {
          if (scope == null)
            throw new ArgumentNullException("scope");

          if (alyanteUsers == null || !alyanteUsers.Any())
            return new List<string>();

          return new List<string> { "webapiadmin" };
        }
      }

      private class NoMetadataModuleResolver
        : IMetadataModuleResolver
      {
        /// <summary>
        /// Returning null for every module means that no route metadata is supplied during tests.
        /// </summary>
        public IMetadataModule GetMetadataModule(INancyModule module)
        {
          return null;
        }
      }
    }
  }
}
