// Stand-in for Nancy 1.x's bootstrapper, conventions and request engine, written from the callers in
// this tree. The default bootstrapper finds the modules in the assemblies of the application folder
// that reference Nancy, auto-registers their public classes in its TinyIoC container under their
// interfaces, and the engine matches each request against the routes of those modules.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Text;
using System.Threading;
using System.Threading.Tasks;
using Nancy.Bootstrapper;
using Nancy.Conventions;
using Nancy.Routing;
using Nancy.TinyIoc;
using Newtonsoft.Json;
using Newtonsoft.Json.Serialization;

namespace Nancy.Bootstrapper
{
    public interface IPipelines
    {
        BeforePipeline BeforeRequest { get; set; }
        AfterPipeline AfterRequest { get; set; }
        ErrorPipeline OnError { get; set; }
    }

    public class Pipelines : IPipelines
    {
        public Pipelines()
        {
            BeforeRequest = new BeforePipeline();
            AfterRequest = new AfterPipeline();
            OnError = new ErrorPipeline();
        }

        public BeforePipeline BeforeRequest { get; set; }
        public AfterPipeline AfterRequest { get; set; }
        public ErrorPipeline OnError { get; set; }
    }

    public class ModuleRegistration
    {
        public ModuleRegistration(Type moduleType)
        {
            ModuleType = moduleType;
        }

        public Type ModuleType { get; private set; }
    }

    public interface INancyBootstrapper
    {
        void Initialise();
        INancyEngine GetEngine();
    }

    public interface INancyEngine
    {
        /// <summary>Runs the request; preRequest can add items to the context before anything else runs.</summary>
        Task<NancyContext> HandleRequest(Request request, Func<NancyContext, NancyContext> preRequest, CancellationToken cancellationToken);
    }

    /// <summary>The assemblies of the application that take part: those referencing Nancy or one of its
    /// packages (an assembly whose name starts with "Nancy").</summary>
    public static class AppDomainAssemblyTypeScanner
    {
        private static readonly string[] Ignored = { "System", "Microsoft", "mscorlib", "Mono", "Newtonsoft", "NLog", "xunit", "netstandard", "NuGet", "testhost" };
        private static List<Assembly> _assemblies;
        private static readonly object Lock = new object();

        private static bool IsIgnored(string name)
        {
            return Ignored.Any(i => name.Equals(i, StringComparison.OrdinalIgnoreCase) || name.StartsWith(i + ".", StringComparison.OrdinalIgnoreCase));
        }

        public static IEnumerable<Assembly> Assemblies
        {
            get
            {
                lock (Lock)
                {
                    if (_assemblies == null)
                    {
                        var directory = AppDomain.CurrentDomain.BaseDirectory;
                        var files = Directory.GetFiles(directory, "*.dll").Concat(Directory.GetFiles(directory, "*.exe"));
                        foreach (var file in files)
                        {
                            try
                            {
                                // The file's name is its assembly's name: Mono's AssemblyName.GetAssemblyName opens
                                // the file apart and aborts the process when another thread loads it at that moment.
                                var name = new AssemblyName(Path.GetFileNameWithoutExtension(file));
                                if (IsIgnored(name.Name)) continue;
                                if (AppDomain.CurrentDomain.GetAssemblies().Any(a => a.GetName().Name == name.Name)) continue;
                                Assembly.Load(name);
                            }
                            catch (Exception)
                            {
                                // Not a managed assembly, or one that cannot be loaded here.
                            }
                        }
                        var nancy = typeof(INancyModule).Assembly;
                        _assemblies = AppDomain.CurrentDomain.GetAssemblies()
                            .Where(a => !a.IsDynamic && !IsIgnored(a.GetName().Name))
                            .Where(a => a == nancy || a.GetReferencedAssemblies().Any(r => r.Name.StartsWith("Nancy", StringComparison.OrdinalIgnoreCase)))
                            .ToList();
                    }
                    return _assemblies;
                }
            }
        }

        public static IEnumerable<Type> Types
        {
            get
            {
                return Assemblies.SelectMany(a =>
                {
                    try
                    {
                        return a.GetTypes();
                    }
                    catch (ReflectionTypeLoadException e)
                    {
                        return e.Types.Where(t => t != null).ToArray();
                    }
                });
            }
        }
    }
}

namespace Nancy.Conventions
{
    public class NancyConventions
    {
        public NancyConventions()
        {
            StaticContentsConventions = new List<Func<NancyContext, string, Response>>();
        }

        /// <summary>Each returns the response for a static file, or null when the request is not its.</summary>
        public IList<Func<NancyContext, string, Response>> StaticContentsConventions { get; set; }
    }

    public static class StaticContentConventionBuilder
    {
        private static readonly IDictionary<string, string> MimeTypes = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase)
        {
            { ".json", "application/json" }, { ".js", "application/javascript" }, { ".css", "text/css" },
            { ".html", "text/html" }, { ".htm", "text/html" }, { ".txt", "text/plain" }, { ".xml", "application/xml" },
            { ".png", "image/png" }, { ".jpg", "image/jpeg" }, { ".gif", "image/gif" }, { ".svg", "image/svg+xml" }
        };

        /// <summary>Serves the files of contentPath (under the root path) at /requestedPath/...</summary>
        public static Func<NancyContext, string, Response> AddDirectory(string requestedPath, string contentPath = null, params string[] allowedExtensions)
        {
            var requested = "/" + requestedPath.Trim('/') + "/";
            var content = (contentPath ?? requestedPath).Trim('/');
            return (context, root) =>
            {
                var path = context.Request.Path ?? string.Empty;
                if (!path.StartsWith(requested, StringComparison.OrdinalIgnoreCase)) return null;
                var directory = Path.GetFullPath(Path.Combine(root, content.Replace('/', Path.DirectorySeparatorChar)));
                var file = Path.GetFullPath(Path.Combine(directory, path.Substring(requested.Length).Replace('/', Path.DirectorySeparatorChar)));
                if (!file.StartsWith(directory + Path.DirectorySeparatorChar, StringComparison.Ordinal) || !File.Exists(file)) return null;
                var extension = Path.GetExtension(file);
                if (allowedExtensions != null && allowedExtensions.Length > 0 && !allowedExtensions.Contains(extension, StringComparer.OrdinalIgnoreCase)) return null;
                string mime;
                return new Response
                {
                    ContentType = MimeTypes.TryGetValue(extension, out mime) ? mime : "application/octet-stream",
                    Contents = s =>
                    {
                        using (var input = File.OpenRead(file)) input.CopyTo(s);
                    }
                };
            };
        }
    }
}

namespace Nancy
{
    public class DefaultNancyBootstrapper : INancyBootstrapper
    {
        private readonly object _lock = new object();
        private NancyEngine _engine;
        private TinyIoCContainer _container;

        protected virtual IRootPathProvider RootPathProvider
        {
            get { return new DefaultRootPathProvider(); }
        }

        /// <summary>Every non-abstract module class of the scanned assemblies.</summary>
        protected virtual IEnumerable<ModuleRegistration> Modules
        {
            get
            {
                return AppDomainAssemblyTypeScanner.Types
                    .Where(t =>
                    {
                        try
                        {
                            return t.IsClass && !t.IsAbstract && !t.IsGenericTypeDefinition && typeof(INancyModule).IsAssignableFrom(t);
                        }
                        catch (Exception)
                        {
                            return false;
                        }
                    })
                    .Select(t => new ModuleRegistration(t))
                    .ToList();
            }
        }

        protected TinyIoCContainer ApplicationContainer
        {
            get { return _container; }
        }

        protected virtual void ConfigureApplicationContainer(TinyIoCContainer container)
        {
            AutoRegister(container);
        }

        protected virtual void ConfigureConventions(NancyConventions nancyConventions)
        {
        }

        protected virtual void ApplicationStartup(TinyIoCContainer container, IPipelines pipelines)
        {
        }

        /// <summary>
        /// Registers each public class of the scanned assemblies under the interfaces it implements:
        /// by its full name (so ResolveAll and IEnumerable&lt;T&gt; find all of them) and, when the
        /// interface has no registration yet, as its default.
        /// </summary>
        private static void AutoRegister(TinyIoCContainer container)
        {
            foreach (var type in AppDomainAssemblyTypeScanner.Types)
            {
                List<Type> services;
                try
                {
                    if (!type.IsClass || type.IsAbstract || type.IsGenericTypeDefinition || !type.IsVisible
                        || typeof(INancyModule).IsAssignableFrom(type) || typeof(Delegate).IsAssignableFrom(type)
                        || typeof(Exception).IsAssignableFrom(type) || typeof(Attribute).IsAssignableFrom(type)
                        || !type.GetConstructors().Any())
                        continue;
                    services = type.GetInterfaces().Where(i => !i.IsGenericTypeDefinition && i.IsVisible && !i.ContainsGenericParameters
                                                               && i.Namespace != null && !i.Namespace.StartsWith("System", StringComparison.Ordinal)
                                                               && !i.Namespace.StartsWith("Microsoft", StringComparison.Ordinal)
                                                               && i != typeof(IHideObjectMembers)).ToList();
                }
                catch (Exception)
                {
                    // A class whose dependencies cannot be loaded here (e.g. Windows-only ones) is left out.
                    continue;
                }
                foreach (var service in services)
                {
                    if (!container.CanResolve(service)) container.Register(service, type);
                    container.Register(service, type, type.FullName);
                }
            }
        }

        public void Initialise()
        {
            lock (_lock)
            {
                if (_engine != null) return;
                var container = new TinyIoCContainer();
                _container = container;
                var conventions = new NancyConventions();
                ConfigureConventions(conventions);
                ConfigureApplicationContainer(container);
                var rootPathProvider = RootPathProvider;
                container.Register<IRootPathProvider>(rootPathProvider);
                var moduleTypes = Modules.Select(m => m.ModuleType).Distinct().ToList();
                foreach (var moduleType in moduleTypes)
                    container.Register(moduleType, moduleType).AsMultiInstance();
                var routeCache = new RouteCache(container, moduleTypes);
                container.Register<IRouteCacheProvider>(routeCache);
                var pipelines = new Pipelines();
                ApplicationStartup(container, pipelines);
                routeCache.Build();
                _engine = new NancyEngine(container, routeCache, pipelines, conventions, rootPathProvider.GetRootPath());
            }
        }

        public INancyEngine GetEngine()
        {
            Initialise();
            return _engine;
        }

        private sealed class DefaultRootPathProvider : IRootPathProvider
        {
            public string GetRootPath()
            {
                return AppDomain.CurrentDomain.BaseDirectory;
            }
        }
    }

    /// <summary>The routes of the modules, read once from one instance of each.</summary>
    internal sealed class RouteCache : IRouteCacheProvider
    {
        private readonly TinyIoCContainer _container;
        private readonly IList<Type> _moduleTypes;
        private readonly List<CachedRoute> _routes = new List<CachedRoute>();
        private IDictionary<Type, IList<RouteDescription>> _cache;
        private readonly List<INancyModule> _modules = new List<INancyModule>();

        public RouteCache(TinyIoCContainer container, IList<Type> moduleTypes)
        {
            _container = container;
            _moduleTypes = moduleTypes;
        }

        public IList<CachedRoute> Routes
        {
            get { return _routes; }
        }

        public void Build()
        {
            _cache = new Dictionary<Type, IList<RouteDescription>>();
            foreach (var moduleType in _moduleTypes)
            {
                var module = (INancyModule)_container.Resolve(moduleType);
                _modules.Add(module);
                var descriptions = module.Routes.Select(r => r.Description).ToList();
                _cache[moduleType] = descriptions;
                for (int i = 0; i < descriptions.Count; i++)
                    _routes.Add(new CachedRoute(moduleType, i, descriptions[i]));
            }
        }

        public IDictionary<Type, IList<RouteDescription>> GetCache()
        {
            return _cache;
        }

        public IEnumerable<INancyModule> GetModules()
        {
            return _modules;
        }
    }

    internal sealed class CachedRoute
    {
        private readonly Segment[] _segments;

        public CachedRoute(Type moduleType, int index, RouteDescription description)
        {
            ModuleType = moduleType;
            Index = index;
            Description = description;
            _segments = description.Segments.Select(Segment.Parse).ToArray();
        }

        public Type ModuleType { get; private set; }
        public int Index { get; private set; }
        public RouteDescription Description { get; private set; }

        /// <summary>
        /// Matches the request segments; the score ranks literal segments over constrained captures
        /// over plain captures, so "/users/5" prefers "/users/{id:int}" to "/users/{name}". An
        /// optional segment may also be left out in the middle of the path ("{env}/{vertical?}/users").
        /// </summary>
        public bool TryMatch(string[] path, out DynamicDictionary parameters, out int score)
        {
            var values = new Dictionary<string, object>();
            score = Match(0, 0, path, values);
            parameters = new DynamicDictionary();
            foreach (var value in values) parameters[value.Key] = value.Value;
            return score >= 0;
        }

        /// <summary>The score of the best match of the segments from s on against the path from i on, -1 when none.</summary>
        private int Match(int s, int i, string[] path, Dictionary<string, object> values)
        {
            if (s == _segments.Length) return i == path.Length ? 0 : -1;
            var segment = _segments[s];
            if (segment.Greedy)
            {
                if (i >= path.Length && !segment.Optional) return -1;
                var rest = Match(s + 1, path.Length, path, values);
                if (rest < 0) return -1;
                values[segment.Name] = string.Join("/", path.Skip(i));
                return rest + 1;
            }
            object value;
            if (i < path.Length && segment.Matches(path[i], out value))
            {
                var taken = new Dictionary<string, object>();
                var rest = Match(s + 1, i + 1, path, taken);
                if (rest >= 0)
                {
                    foreach (var pair in taken) values[pair.Key] = pair.Value;
                    if (segment.Name != null && value != null) values[segment.Name] = value;
                    return rest + (segment.Literal != null ? 10000 : segment.Constraint != null ? 1000 : 100);
                }
            }
            if (!segment.Optional || segment.Literal != null) return -1;
            var skipped = Match(s + 1, i, path, values);
            if (skipped < 0) return -1;
            if (segment.Default != null) values[segment.Name] = segment.Default;
            return skipped + 1;
        }

        private sealed class Segment
        {
            public string Literal;
            public string Name;
            public string Constraint;
            public bool Optional;
            public bool Greedy;
            public string Default;

            public static Segment Parse(string text)
            {
                var open = text.IndexOf('{');
                if (open < 0 || !text.EndsWith("}", StringComparison.Ordinal))
                    return new Segment { Literal = text };
                var inner = text.Substring(open + 1, text.Length - open - 2);
                // A literal before the capture ("users{.format?}") must stand in the request segment.
                var segment = new Segment { Literal = open > 0 ? text.Substring(0, open) : null };
                var question = inner.IndexOf('?');
                if (question >= 0)
                {
                    segment.Optional = true;
                    segment.Default = question < inner.Length - 1 ? inner.Substring(question + 1) : null;
                    inner = inner.Substring(0, question);
                }
                if (inner.EndsWith("*", StringComparison.Ordinal))
                {
                    segment.Greedy = true;
                    inner = inner.TrimEnd('*');
                }
                var colon = inner.IndexOf(':');
                segment.Name = colon < 0 ? inner : inner.Substring(0, colon);
                segment.Constraint = colon < 0 ? null : inner.Substring(colon + 1).ToLowerInvariant();
                return segment;
            }

            public bool Matches(string value, out object result)
            {
                result = value;
                if (Name == null) return string.Equals(Literal, value, StringComparison.OrdinalIgnoreCase);
                if (Literal != null)
                {
                    if (!value.StartsWith(Literal, StringComparison.OrdinalIgnoreCase)) return false;
                    value = value.Substring(Literal.Length);
                    result = value.Length == 0 ? null : value;
                    if (value.Length == 0) return Optional;
                }
                switch (Constraint)
                {
                    case null:
                        return true;
                    case "int":
                        int i;
                        if (!int.TryParse(value, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, out i)) return false;
                        result = i;
                        return true;
                    case "long":
                        long l;
                        if (!long.TryParse(value, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, out l)) return false;
                        result = l;
                        return true;
                    case "decimal":
                        decimal d;
                        if (!decimal.TryParse(value, System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.InvariantCulture, out d)) return false;
                        result = d;
                        return true;
                    case "guid":
                        Guid g;
                        if (!Guid.TryParse(value, out g)) return false;
                        result = g;
                        return true;
                    case "bool":
                        bool b;
                        if (!bool.TryParse(value, out b)) return false;
                        result = b;
                        return true;
                    case "alpha":
                        return value.All(char.IsLetter);
                    case "datetime":
                        DateTime dt;
                        if (!DateTime.TryParse(value, System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, out dt)) return false;
                        result = dt;
                        return true;
                    default:
                        return true;
                }
            }
        }
    }

    internal sealed class NancyEngine : INancyEngine
    {
        private readonly TinyIoCContainer _container;
        private readonly RouteCache _routes;
        private readonly IPipelines _pipelines;
        private readonly NancyConventions _conventions;
        private readonly string _rootPath;

        public NancyEngine(TinyIoCContainer container, RouteCache routes, IPipelines pipelines, NancyConventions conventions, string rootPath)
        {
            _container = container;
            _routes = routes;
            _pipelines = pipelines;
            _conventions = conventions;
            _rootPath = rootPath;
        }

        public async Task<NancyContext> HandleRequest(Request request, Func<NancyContext, NancyContext> preRequest, CancellationToken cancellationToken)
        {
            var context = new NancyContext { Request = request };
            if (preRequest != null) context = preRequest(context);
            try
            {
                foreach (var convention in _conventions.StaticContentsConventions)
                {
                    var staticResponse = convention(context, _rootPath);
                    if (staticResponse == null) continue;
                    context.Response = staticResponse;
                    return context;
                }
                var response = await _pipelines.BeforeRequest.Invoke(context, cancellationToken);
                if (response != null) context.Response = response;
                else await InvokeRoute(context, cancellationToken);
                await _pipelines.AfterRequest.Invoke(context, cancellationToken);
            }
            catch (Exception e)
            {
                var result = _pipelines.OnError.Invoke(context, e);
                context.Response = result != null ? ResponseConverter.ToResponse((object)result, context) : ErrorResponse(e);
            }
            return context;
        }

        private static Response ErrorResponse(Exception e)
        {
            var inner = e is TargetInvocationException && e.InnerException != null ? e.InnerException : e;
            Console.Error.WriteLine("Nancy: unhandled exception: {0}", inner);
            return new Response { StatusCode = HttpStatusCode.InternalServerError };
        }

        private async Task InvokeRoute(NancyContext context, CancellationToken cancellationToken)
        {
            var request = context.Request;
            var segments = (request.Path ?? string.Empty).Split(new[] { '/' }, StringSplitOptions.RemoveEmptyEntries);
            var method = request.Method == "HEAD" ? "GET" : request.Method;
            CachedRoute best = null;
            DynamicDictionary bestParameters = null;
            int bestScore = -1;
            bool pathMatched = false;
            foreach (var route in _routes.Routes)
            {
                DynamicDictionary parameters;
                int score;
                if (!route.TryMatch(segments, out parameters, out score)) continue;
                if (route.Description.Condition != null && !route.Description.Condition(context)) continue;
                pathMatched = true;
                if (!string.Equals(route.Description.Method, method, StringComparison.OrdinalIgnoreCase)) continue;
                if (score > bestScore)
                {
                    best = route;
                    bestParameters = parameters;
                    bestScore = score;
                }
            }
            if (best == null)
            {
                context.Response = pathMatched ? HttpStatusCode.MethodNotAllowed : HttpStatusCode.NotFound;
                return;
            }

            var module = (INancyModule)_container.Resolve(best.ModuleType);
            module.Context = context;
            context.Parameters = bestParameters;
            var before = await module.Before.Invoke(context, cancellationToken);
            if (before != null)
            {
                context.Response = before;
            }
            else
            {
                try
                {
                    var action = module.Routes.ElementAt(best.Index);
                    object result = await action.Invoke(bestParameters, cancellationToken);
                    context.Response = ResponseConverter.ToResponse(result, context);
                }
                catch (Exception e)
                {
                    var handled = module.OnError.Invoke(context, e);
                    if (handled == null) throw;
                    context.Response = ResponseConverter.ToResponse((object)handled, context);
                }
            }
            await module.After.Invoke(context, cancellationToken);
        }
    }

    /// <summary>Turns what a route returned into a Response; a model is sent as JSON, or XML when asked for.</summary>
    internal static class ResponseConverter
    {
        private static readonly JsonSerializerSettings JsonSettings = new JsonSerializerSettings
        {
            ContractResolver = new CamelCasePropertyNamesContractResolver()
        };

        public static Response ToResponse(object result, NancyContext context)
        {
            if (result == null) return new Response();
            var response = result as Response;
            if (response != null) return response;
            var value = result as DynamicDictionaryValue;
            if (value != null) return ToResponse(value.Value, context);
            if (result is HttpStatusCode) return (HttpStatusCode)result;
            if (result is int) return (int)result;
            var text = result as string;
            if (text != null) return text;
            var writer = result as Action<Stream>;
            if (writer != null) return writer;

            var wantsXml = context.Request.Headers.Accept
                .Select(a => a.Item1)
                .FirstOrDefault(a => a.EndsWith("/xml", StringComparison.OrdinalIgnoreCase) || a.EndsWith("/json", StringComparison.OrdinalIgnoreCase) || a == "*/*");
            byte[] bytes;
            string contentType;
            if (wantsXml != null && wantsXml.EndsWith("/xml", StringComparison.OrdinalIgnoreCase))
            {
                using (var stream = new MemoryStream())
                {
                    new System.Runtime.Serialization.DataContractSerializer(result.GetType()).WriteObject(stream, result);
                    bytes = stream.ToArray();
                }
                contentType = "application/xml; charset=utf-8";
            }
            else
            {
                bytes = Encoding.UTF8.GetBytes(JsonConvert.SerializeObject(result, JsonSettings));
                contentType = "application/json; charset=utf-8";
            }
            return new Response { ContentType = contentType, Contents = s => s.Write(bytes, 0, bytes.Length) };
        }
    }
}
