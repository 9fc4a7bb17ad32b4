// Stand-in for Nancy.Testing, written from its callers in this tree: a browser that runs requests
// in memory through a bootstrapper's engine, the context a test fills for a request, the response
// it gets back, and the configurable bootstrapper that loads only the modules it is given.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text;
using System.Threading;
using Nancy.Bootstrapper;
using Nancy.TinyIoc;

namespace Nancy.Testing
{
    /// <summary>The values a request is built from.</summary>
    public interface IBrowserContextValues
    {
        Stream Body { get; set; }
        string BodyString { get; set; }
        string FormValues { get; set; }
        IDictionary<string, IEnumerable<string>> Headers { get; set; }
        string Protocol { get; set; }
        string QueryString { get; set; }
        string HostName { get; set; }
        string UserHostAddress { get; set; }
    }

    public class BrowserContext : IBrowserContextValues
    {
        public BrowserContext()
        {
            Values.Headers = new Dictionary<string, IEnumerable<string>>(StringComparer.OrdinalIgnoreCase);
            Values.Protocol = "http";
            Values.HostName = "localhost";
            Values.QueryString = string.Empty;
            Values.UserHostAddress = "127.0.0.1";
        }

        private IBrowserContextValues Values
        {
            get { return this; }
        }

        Stream IBrowserContextValues.Body { get; set; }
        string IBrowserContextValues.BodyString { get; set; }
        string IBrowserContextValues.FormValues { get; set; }
        IDictionary<string, IEnumerable<string>> IBrowserContextValues.Headers { get; set; }
        string IBrowserContextValues.Protocol { get; set; }
        string IBrowserContextValues.QueryString { get; set; }
        string IBrowserContextValues.HostName { get; set; }
        string IBrowserContextValues.UserHostAddress { get; set; }

        /// <summary>Adds a value to the header, after those it already has.</summary>
        public void Header(string name, string value)
        {
            IEnumerable<string> values;
            Values.Headers[name] = Values.Headers.TryGetValue(name, out values) ? values.Concat(new[] { value }).ToList() : new List<string> { value };
        }

        /// <summary>Basic authentication with these credentials.</summary>
        public void BasicAuth(string username, string password)
        {
            var credentials = Convert.ToBase64String(Encoding.UTF8.GetBytes(username + ":" + password));
            Values.Headers["Authorization"] = new List<string> { "Basic " + credentials };
        }
    }

    public class BrowserResponseBodyWrapper
    {
        private readonly byte[] _body;

        public BrowserResponseBodyWrapper(byte[] body)
        {
            _body = body ?? new byte[0];
        }

        public string AsString()
        {
            return Encoding.UTF8.GetString(_body);
        }

        public Stream AsStream()
        {
            return new MemoryStream(_body, false);
        }
    }

    public class BrowserResponse
    {
        public BrowserResponse(NancyContext context)
        {
            if (context == null) throw new ArgumentNullException("context");
            Context = context;
            var response = context.Response ?? new Response { StatusCode = HttpStatusCode.NotFound };
            using (var stream = new MemoryStream())
            {
                response.Contents(stream);
                Body = new BrowserResponseBodyWrapper(stream.ToArray());
            }
        }

        public NancyContext Context { get; private set; }

        public HttpStatusCode StatusCode
        {
            get { return Context.Response == null ? HttpStatusCode.NotFound : Context.Response.StatusCode; }
        }

        public string ContentType
        {
            get { return Context.Response == null ? null : Context.Response.ContentType; }
        }

        public IDictionary<string, string> Headers
        {
            get { return Context.Response == null ? new Dictionary<string, string>() : Context.Response.Headers; }
        }

        public BrowserResponseBodyWrapper Body { get; private set; }
    }

    /// <summary>Sends requests to the engine of a bootstrapper, without a network.</summary>
    public class Browser
    {
        private readonly INancyEngine _engine;

        public Browser(INancyBootstrapper bootstrapper)
        {
            if (bootstrapper == null) throw new ArgumentNullException("bootstrapper");
            bootstrapper.Initialise();
            _engine = bootstrapper.GetEngine();
        }

        public BrowserResponse Get(string path, Action<BrowserContext> browserContext = null)
        {
            return Handle("GET", path, browserContext);
        }

        public BrowserResponse Post(string path, Action<BrowserContext> browserContext = null)
        {
            return Handle("POST", path, browserContext);
        }

        public BrowserResponse Put(string path, Action<BrowserContext> browserContext = null)
        {
            return Handle("PUT", path, browserContext);
        }

        public BrowserResponse Delete(string path, Action<BrowserContext> browserContext = null)
        {
            return Handle("DELETE", path, browserContext);
        }

        private BrowserResponse Handle(string method, string path, Action<BrowserContext> browserContext)
        {
            var context = new BrowserContext();
            if (browserContext != null) browserContext(context);
            IBrowserContextValues values = context;

            var query = values.QueryString ?? string.Empty;
            var mark = path.IndexOf('?');
            if (mark >= 0)
            {
                query = path.Substring(mark);
                path = path.Substring(0, mark);
            }
            var url = new Url
            {
                Scheme = values.Protocol,
                HostName = values.HostName,
                Path = path,
                Query = query.Length == 0 || query.StartsWith("?", StringComparison.Ordinal) ? query : "?" + query
            };

            var headers = values.Headers.ToDictionary(h => h.Key, h => h.Value, StringComparer.OrdinalIgnoreCase);
            byte[] body;
            if (values.Body != null)
            {
                body = RequestStream.FromStream(values.Body, 0, true).ToArray();
            }
            else if (!string.IsNullOrEmpty(values.FormValues))
            {
                body = Encoding.UTF8.GetBytes(values.FormValues);
                if (!headers.ContainsKey("Content-Type")) headers["Content-Type"] = new[] { "application/x-www-form-urlencoded" };
            }
            else
            {
                body = Encoding.UTF8.GetBytes(values.BodyString ?? string.Empty);
            }

            var request = new Request(method, url, new RequestStream(body), headers, values.UserHostAddress);
            var result = _engine.HandleRequest(request, null, CancellationToken.None).Result;
            return new BrowserResponse(result);
        }
    }

    public class ConfigurableBootstrapper : DefaultNancyBootstrapper
    {
        private readonly ConfigurableBootstrapperConfigurator _configuration = new ConfigurableBootstrapperConfigurator();

        public ConfigurableBootstrapper(Action<ConfigurableBootstrapperConfigurator> configuration)
        {
            if (configuration != null) configuration(_configuration);
        }

        /// <summary>The modules given to the configurator, when it was given any.</summary>
        protected override IEnumerable<ModuleRegistration> Modules
        {
            get
            {
                return _configuration.ModuleTypes.Count > 0
                    ? _configuration.ModuleTypes.Select(t => new ModuleRegistration(t)).ToList()
                    : base.Modules;
            }
        }

        /// <summary>Auto-registration of the scanned classes runs unless it was disabled.</summary>
        protected override void ConfigureApplicationContainer(TinyIoCContainer container)
        {
            if (!_configuration.AutoRegistrationsDisabled) base.ConfigureApplicationContainer(container);
        }

        public class ConfigurableBootstrapperConfigurator
        {
            internal readonly List<Type> ModuleTypes = new List<Type>();

            internal bool AutoRegistrationsDisabled { get; private set; }

            public ConfigurableBootstrapperConfigurator DisableAutoRegistrations()
            {
                AutoRegistrationsDisabled = true;
                return this;
            }

            public ConfigurableBootstrapperConfigurator Modules(params Type[] modules)
            {
                ModuleTypes.AddRange(modules);
                return this;
            }
        }
    }
}
