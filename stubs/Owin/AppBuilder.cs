// Stand-in for Owin.IAppBuilder and Katana's AppBuilder with its Use/Map/MapWhen/Run extensions
// (packages Owin and Microsoft.Owin), written from the callers in this tree.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;
using Microsoft.Owin;
using Microsoft.Owin.Extensions;
using AppFunc = System.Func<System.Collections.Generic.IDictionary<string, object>, System.Threading.Tasks.Task>;

namespace Owin
{
    /// <summary>Collects the middleware of an OWIN pipeline.</summary>
    public interface IAppBuilder
    {
        IDictionary<string, object> Properties { get; }

        /// <summary>
        /// Adds a middleware: an OwinMiddleware type (built with the next middleware followed by args),
        /// or a Func&lt;AppFunc, AppFunc&gt;.
        /// </summary>
        IAppBuilder Use(object middleware, params object[] args);

        /// <summary>Returns a new, empty builder that shares the properties.</summary>
        IAppBuilder New();

        /// <summary>Composes the pipeline into an AppFunc.</summary>
        object Build(Type returnType);
    }

    public static class AppBuilderUseExtensions
    {
        public static IAppBuilder Use<T>(this IAppBuilder app, params object[] args)
        {
            return app.Use(typeof(T), args);
        }

        public static IAppBuilder Use(this IAppBuilder app, Func<IOwinContext, Func<Task>, Task> handler)
        {
            if (handler == null) throw new ArgumentNullException("handler");
            Func<AppFunc, AppFunc> middleware = next => env => handler(new OwinContext(env), () => next(env));
            return app.Use(middleware);
        }

        public static void Run(this IAppBuilder app, Func<IOwinContext, Task> handler)
        {
            if (handler == null) throw new ArgumentNullException("handler");
            Func<AppFunc, AppFunc> middleware = next => env => handler(new OwinContext(env));
            app.Use(middleware);
        }

        public static AppFunc BuildAppFunc(this IAppBuilder app)
        {
            return (AppFunc)app.Build(typeof(AppFunc));
        }
    }

    public static class MapExtensions
    {
        /// <summary>
        /// Requests whose path starts with pathMatch go to the branch, with the matched part moved from
        /// the path to the path base; the others go on in this pipeline.
        /// </summary>
        public static IAppBuilder Map(this IAppBuilder app, string pathMatch, Action<IAppBuilder> configuration)
        {
            return Map(app, new PathString(pathMatch), configuration);
        }

        public static IAppBuilder Map(this IAppBuilder app, PathString pathMatch, Action<IAppBuilder> configuration)
        {
            if (configuration == null) throw new ArgumentNullException("configuration");
            if (pathMatch.HasValue && pathMatch.Value.EndsWith("/", StringComparison.Ordinal))
                throw new ArgumentException("The path must not end with a '/'", "pathMatch");
            var branchBuilder = app.New();
            configuration(branchBuilder);
            var branch = branchBuilder.BuildAppFunc();
            Func<AppFunc, AppFunc> middleware = next => async env =>
            {
                var context = new OwinContext(env);
                PathString remaining;
                if (!context.Request.Path.StartsWithSegments(pathMatch, out remaining))
                {
                    await next(env);
                    return;
                }
                var path = context.Request.Path;
                var pathBase = context.Request.PathBase;
                context.Request.PathBase = pathBase.Add(pathMatch);
                context.Request.Path = remaining;
                try
                {
                    await branch(env);
                }
                finally
                {
                    context.Request.PathBase = pathBase;
                    context.Request.Path = path;
                }
            };
            return app.Use(middleware);
        }
    }

    public static class MapWhenExtensions
    {
        /// <summary>Requests for which predicate is true go to the branch, unchanged.</summary>
        public static IAppBuilder MapWhen(this IAppBuilder app, Func<IOwinContext, bool> predicate, Action<IAppBuilder> configuration)
        {
            if (predicate == null) throw new ArgumentNullException("predicate");
            if (configuration == null) throw new ArgumentNullException("configuration");
            var branchBuilder = app.New();
            configuration(branchBuilder);
            var branch = branchBuilder.BuildAppFunc();
            Func<AppFunc, AppFunc> middleware = next => env => predicate(new OwinContext(env)) ? branch(env) : next(env);
            return app.Use(middleware);
        }
    }

    public static class IntegratedPipelineExtensions
    {
        /// <summary>
        /// Stage markers only matter inside IIS's integrated pipeline; a self-host runs every
        /// middleware in order, so the marker is recorded and nothing else.
        /// </summary>
        public static IAppBuilder UseStageMarker(this IAppBuilder app, PipelineStage stage)
        {
            app.Properties["integratedpipeline.StageMarker"] = stage.ToString();
            return app;
        }
    }
}

namespace Microsoft.Owin.Extensions
{
    public enum PipelineStage
    {
        Authenticate,
        PostAuthenticate,
        Authorize,
        PostAuthorize,
        ResolveCache,
        PostResolveCache,
        MapHandler,
        PostMapHandler,
        AcquireState,
        PostAcquireState,
        PreHandlerExecute
    }
}

namespace Microsoft.Owin.Builder
{
    using global::Owin;

    public class AppBuilder : IAppBuilder
    {
        private readonly List<Func<AppFunc, AppFunc>> _middleware = new List<Func<AppFunc, AppFunc>>();
        private readonly IDictionary<string, object> _properties;

        public AppBuilder() : this(new Dictionary<string, object>(StringComparer.Ordinal))
        {
        }

        private AppBuilder(IDictionary<string, object> properties)
        {
            _properties = properties;
        }

        public IDictionary<string, object> Properties
        {
            get { return _properties; }
        }

        public IAppBuilder New()
        {
            return new AppBuilder(_properties);
        }

        public IAppBuilder Use(object middleware, params object[] args)
        {
            if (middleware == null) throw new ArgumentNullException("middleware");
            args = args ?? new object[0];
            var func = middleware as Func<AppFunc, AppFunc>;
            if (func != null)
            {
                _middleware.Add(func);
                return this;
            }
            var type = middleware as Type;
            if (type != null && typeof(OwinMiddleware).IsAssignableFrom(type))
            {
                _middleware.Add(next =>
                {
                    var ctorArgs = new object[] { new AppFuncMiddleware(next) }.Concat(args).ToArray();
                    var instance = (OwinMiddleware)Activator.CreateInstance(type, ctorArgs);
                    return env => instance.Invoke(new OwinContext(env));
                });
                return this;
            }
            throw new NotSupportedException(string.Format("Middleware of type {0} is not supported", middleware.GetType().FullName));
        }

        public object Build(Type returnType)
        {
            // The end of every pipeline answers 404, as a request nobody handled.
            AppFunc app = env =>
            {
                env["owin.ResponseStatusCode"] = 404;
                return Task.FromResult(0);
            };
            for (int i = _middleware.Count - 1; i >= 0; i--)
                app = _middleware[i](app);
            return app;
        }

        /// <summary>Presents the rest of the pipeline as an OwinMiddleware.</summary>
        private sealed class AppFuncMiddleware : OwinMiddleware
        {
            private readonly AppFunc _next;

            public AppFuncMiddleware(AppFunc next) : base(null)
            {
                _next = next;
            }

            public override Task Invoke(IOwinContext context)
            {
                return _next(context.Environment);
            }
        }
    }
}
