// Test helper: a web module's registered route followed to the manager that serves it, from behind the licence
// check. The route is one of those the controller registered (method and path as the host lists them) and it must
// match the request; then come the route's own steps after the session and the licence check: the manager that the
// route resolves by its resource name (BaseController.ResolveManager, on the container the modules' registrations
// filled), initialised for the request (InitializeManager) and the route's parameters (GetAdditionalParameters).
// The session and the licence check (InitializeSession) stay with the running host: the test's own session stands
// behind them.
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Runtime.ExceptionServices;
using Nancy;
using SolraDex.AlyCE.IoC;
using SolraDex.AlyCE.IoC.Utils;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Controllers;
using SolraDex.AlyCE.Services.Managers.Testing;
using SolraDex.AlyCE.Shared.IoC;
using Xunit;

namespace ModuleCO.Tests
{
    public static class RouteToManager
    {
        /// <summary>
        /// What BaseController's start does for the host's folder: the modules' registrations fill the container and
        /// their profiles configure AutoMapper.
        /// </summary>
        public static void Load(params string[] modules)
        {
            foreach (var module in modules) Loader.CreateInstance<IIoCRegistration>(module).Register(IoCContainer.Instance);
            BaseManagerTests.ConfigureAutoMapper();
        }

        public static IManager Follow(BaseController controller, string method, string path, string url, RequestContext context,
            out IDictionary<string, string> parameters)
        {
            var parts = url.Split('?');
            controller.Context = new NancyContext
            {
                Request = new Request(method, new Url { Path = parts[0], Query = parts.Length > 1 ? "?" + parts[1] : string.Empty })
            };
            Assert.Single(controller.Routes, r => r.Description.Method == method && r.Description.Path == path
                && (r.Description.Condition == null || r.Description.Condition(controller.Context)));

            var manager = (IManager)Invoke(controller, "ResolveManager");
            Invoke(controller, "InitializeManager", context, manager);
            parameters = (IDictionary<string, string>)Invoke(controller, "GetAdditionalParameters", context);
            return manager;
        }

        private static object Invoke(BaseController controller, string name, params object[] arguments)
        {
            try
            {
                return typeof(BaseController).GetMethod(name, BindingFlags.Instance | BindingFlags.NonPublic).Invoke(controller, arguments);
            }
            catch (TargetInvocationException ex)
            {
                ExceptionDispatchInfo.Capture(ex.InnerException).Throw();
                throw;
            }
        }
    }
}
