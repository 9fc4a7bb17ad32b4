// Stand-in for Nancy 1.x modules, route builders, routes and the before/after/error pipelines,
// written from the callers in this tree.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading;
using System.Threading.Tasks;
using Nancy.Routing;

namespace Nancy
{
    public interface INancyModule
    {
        BeforePipeline Before { get; set; }
        AfterPipeline After { get; set; }
        ErrorPipeline OnError { get; set; }
        NancyContext Context { get; set; }
        Request Request { get; }
        string ModulePath { get; }
        IEnumerable<Route> Routes { get; }
    }

    public abstract class NancyModule : INancyModule, IHideObjectMembers
    {
        private readonly List<Route> _routes = new List<Route>();

        protected NancyModule() : this(string.Empty)
        {
        }

        protected NancyModule(string modulePath)
        {
            ModulePath = modulePath ?? string.Empty;
            Before = new BeforePipeline();
            After = new AfterPipeline();
            OnError = new ErrorPipeline();
        }

        public BeforePipeline Before { get; set; }
        public AfterPipeline After { get; set; }
        public ErrorPipeline OnError { get; set; }
        public NancyContext Context { get; set; }
        public string ModulePath { get; private set; }

        public Request Request
        {
            get { return Context == null ? null : Context.Request; }
        }

        public IEnumerable<Route> Routes
        {
            get { return _routes; }
        }

        public RouteBuilder Delete { get { return new RouteBuilder("DELETE", this); } }
        public RouteBuilder Get { get { return new RouteBuilder("GET", this); } }
        public RouteBuilder Head { get { return new RouteBuilder("HEAD", this); } }
        public RouteBuilder Options { get { return new RouteBuilder("OPTIONS", this); } }
        public RouteBuilder Patch { get { return new RouteBuilder("PATCH", this); } }
        public RouteBuilder Post { get { return new RouteBuilder("POST", this); } }
        public RouteBuilder Put { get { return new RouteBuilder("PUT", this); } }

        /// <summary>Adds routes of one method: Get["/path"] = args => ..., Get["name", "/path"] = ...</summary>
        public class RouteBuilder : IHideObjectMembers
        {
            private readonly string _method;
            private readonly NancyModule _module;

            public RouteBuilder(string method, NancyModule module)
            {
                _method = method;
                _module = module;
            }

            public Func<dynamic, dynamic> this[string path]
            {
                set { Add(string.Empty, path, value); }
            }

            public Func<dynamic, dynamic> this[string name, string path]
            {
                set { Add(name, path, value); }
            }

            /// <summary>A route that only matches while the condition holds for the request.</summary>
            public Func<dynamic, dynamic> this[string name, string path, Func<NancyContext, bool> condition]
            {
                set { Add(name, path, condition, value); }
            }

            public Func<dynamic, CancellationToken, Task<dynamic>> this[string path, bool runAsync]
            {
                set { Add(string.Empty, path, value); }
            }

            public Func<dynamic, CancellationToken, Task<dynamic>> this[string name, string path, bool runAsync]
            {
                set { Add(name, path, value); }
            }

            private void Add(string name, string path, Func<dynamic, dynamic> action)
            {
                Add(name, path, null, action);
            }

            private void Add(string name, string path, Func<NancyContext, bool> condition, Func<dynamic, dynamic> action)
            {
                Add(name, path, condition, (parameters, token) => Task.FromResult<dynamic>(action(parameters)));
            }

            private void Add(string name, string path, Func<dynamic, CancellationToken, Task<dynamic>> action)
            {
                Add(name, path, null, action);
            }

            private void Add(string name, string path, Func<NancyContext, bool> condition, Func<dynamic, CancellationToken, Task<dynamic>> action)
            {
                var fullPath = Combine(_module.ModulePath, path);
                _module._routes.Add(new Route(new RouteDescription(name ?? string.Empty, _method, fullPath, condition), action));
            }

            private static string Combine(string modulePath, string path)
            {
                var result = "/" + (modulePath ?? string.Empty).Trim('/') + "/" + (path ?? string.Empty).Trim('/');
                result = result.Replace("//", "/");
                return result.Length > 1 ? result.TrimEnd('/') : result;
            }
        }
    }

    /// <summary>Hooks run before a route; the first one that returns a response ends the request with it.</summary>
    public class BeforePipeline
    {
        private readonly List<Func<NancyContext, CancellationToken, Task<Response>>> _items = new List<Func<NancyContext, CancellationToken, Task<Response>>>();

        public IEnumerable<Func<NancyContext, CancellationToken, Task<Response>>> PipelineItems
        {
            get { return _items; }
        }

        public void AddItemToEndOfPipeline(Func<NancyContext, CancellationToken, Task<Response>> item)
        {
            _items.Add(item);
        }

        public void AddItemToStartOfPipeline(Func<NancyContext, CancellationToken, Task<Response>> item)
        {
            _items.Insert(0, item);
        }

        public void AddItemToEndOfPipeline(Func<NancyContext, Response> item)
        {
            _items.Add((context, token) => Task.FromResult(item(context)));
        }

        public void AddItemToStartOfPipeline(Func<NancyContext, Response> item)
        {
            _items.Insert(0, (context, token) => Task.FromResult(item(context)));
        }

        public static BeforePipeline operator +(BeforePipeline pipeline, Func<NancyContext, Response> item)
        {
            pipeline.AddItemToEndOfPipeline(item);
            return pipeline;
        }

        public static BeforePipeline operator +(BeforePipeline pipeline, Func<NancyContext, CancellationToken, Task<Response>> item)
        {
            pipeline.AddItemToEndOfPipeline(item);
            return pipeline;
        }

        public async Task<Response> Invoke(NancyContext context, CancellationToken cancellationToken)
        {
            foreach (var item in _items)
            {
                var response = await item(context, cancellationToken);
                if (response != null) return response;
            }
            return null;
        }
    }

    /// <summary>Hooks run after a route; they may change or replace context.Response.</summary>
    public class AfterPipeline
    {
        private readonly List<Func<NancyContext, CancellationToken, Task>> _items = new List<Func<NancyContext, CancellationToken, Task>>();

        public void AddItemToEndOfPipeline(Action<NancyContext> item)
        {
            _items.Add((context, token) =>
            {
                item(context);
                return Task.FromResult(0);
            });
        }

        public void AddItemToEndOfPipeline(Func<NancyContext, CancellationToken, Task> item)
        {
            _items.Add(item);
        }

        public static AfterPipeline operator +(AfterPipeline pipeline, Action<NancyContext> item)
        {
            pipeline.AddItemToEndOfPipeline(item);
            return pipeline;
        }

        public static AfterPipeline operator +(AfterPipeline pipeline, Func<NancyContext, CancellationToken, Task> item)
        {
            pipeline.AddItemToEndOfPipeline(item);
            return pipeline;
        }

        public async Task Invoke(NancyContext context, CancellationToken cancellationToken)
        {
            foreach (var item in _items)
                await item(context, cancellationToken);
        }
    }

    /// <summary>Hooks run on an unhandled exception; the first non-null result becomes the response.</summary>
    public class ErrorPipeline
    {
        private readonly List<Func<NancyContext, Exception, dynamic>> _items = new List<Func<NancyContext, Exception, dynamic>>();

        public static ErrorPipeline operator +(ErrorPipeline pipeline, Func<NancyContext, Exception, dynamic> item)
        {
            pipeline._items.Add(item);
            return pipeline;
        }

        public dynamic Invoke(NancyContext context, Exception exception)
        {
            foreach (var item in _items)
            {
                var result = item(context, exception);
                if (result != null) return result;
            }
            return null;
        }
    }
}

namespace Nancy.Routing
{
    public class RouteDescription
    {
        public RouteDescription(string name, string method, string path, Func<NancyContext, bool> condition = null)
        {
            Name = name;
            Method = method;
            Path = path;
            Condition = condition;
            Segments = path.Split(new[] { '/' }, StringSplitOptions.RemoveEmptyEntries);
        }

        /// <summary>When set, the route matches a request only while this returns true for it.</summary>
        public Func<NancyContext, bool> Condition { get; private set; }

        public string Name { get; private set; }
        public string Method { get; private set; }
        public string Path { get; private set; }
        public IEnumerable<string> Segments { get; private set; }
        /// <summary>Metadata attached by the metadata modules (e.g. Swagger data), by type.</summary>
        public IDictionary<Type, object> Metadata { get; set; }
    }

    public class Route
    {
        public Route(RouteDescription description, Func<dynamic, CancellationToken, Task<dynamic>> action)
        {
            Description = description;
            Action = action;
        }

        public RouteDescription Description { get; private set; }
        public Func<dynamic, CancellationToken, Task<dynamic>> Action { get; private set; }

        public Task<dynamic> Invoke(dynamic parameters, CancellationToken cancellationToken)
        {
            return Action(parameters, cancellationToken);
        }
    }

    /// <summary>The routes of every loaded module, by module type.</summary>
    public interface IRouteCacheProvider
    {
        IDictionary<Type, IList<RouteDescription>> GetCache();

        /// <summary>The module instances the routes were read from.</summary>
        IEnumerable<INancyModule> GetModules();
    }
}
