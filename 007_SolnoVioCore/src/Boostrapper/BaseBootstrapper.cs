/*
 * Sets up a Nancy host that takes its root path from the directory of the executing assembly and
 * registers the injected auth data factory in the application container. At startup it turns on
 * gzip compression, adding XML to the compressed types, and adds a before-request hook that logs
 * each request at debug level. Module discovery keeps only modules from assemblies whose name
 * starts with "Nancy." or that carry an AssemblyMetadata attribute with key "webapi:license". It
 * then passes the list through the virtual FilterRegisteredModules, so subclasses can trim it
 * further. All logging goes through HostLog, checking the level before each call.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using Newtonsoft.Json;
using Nancy.TinyIoc;
using Nancy;
using Nancy.Bootstrapper;
using Nancy.Gzip;
using Nancy.Extensions;
using Nancy.Security;
using SolnoVio.Core.Authentication.Infrastructure.DataBase;
using WebApi.Shared;

namespace SolnoVio.Core.Boostrapper
{
    /// <summary>
    /// Base for the two concrete bootstrappers; subclasses override FilterRegisteredModules and may
    /// extend the container and startup steps around the base calls.
    /// </summary>
    internal abstract class BaseBootstrapper : DefaultNancyBootstrapper
    {
        /// <summary>
        /// Held from construction and registered as the single instance served for
        /// IAuthDataFactory.
        /// </summary>
        private readonly IAuthDataFactory _storage;
        private readonly IRootPathProvider _rootPathProvider;


        /// <summary>
        /// Rejects a null factory, so ConfigureApplicationContainer never registers null.
        /// </summary>
        protected BaseBootstrapper(IAuthDataFactory storage)
	    {
            if (storage == null) throw new ArgumentNullException("storage");
            _storage = storage;
            // Created once; the RootPathProvider property returns this same object on every read.
            _rootPathProvider = new InternalRootPathProvider();
	    }

        protected override IRootPathProvider RootPathProvider
        {
            get { return _rootPathProvider; }
        }

        protected override void ConfigureApplicationContainer(TinyIoCContainer container)
        {
            base.ConfigureApplicationContainer(container);
            // Instance registration: every resolution of IAuthDataFactory yields the object passed
            // to the constructor.
            container.Register<IAuthDataFactory, IAuthDataFactory>(_storage);
        }

        protected override void ApplicationStartup(TinyIoCContainer container, IPipelines pipelines)
        {
            base.ApplicationStartup(container, pipelines);
            // Starts from the library's default MIME list and adds application/xml; the adapter
            // routes the gzip component's own log messages into HostLog.
            var gzipSetting = new GzipCompressionSettings();
            gzipSetting.MimeTypes.Add("application/xml");
            gzipSetting.Logger = new HostLogAdapter();
            GzipCompression.EnableGzipCompression(pipelines, gzipSetting);

            // The hook returns null, so Nancy goes on to route the request, and the catch turns
            // any failure while logging into an error log line rather than a failed request.
            pipelines.BeforeRequest += cx =>
            {
                try
                {
                    // log del tutto ed evitare eventuali exception
                    var request = cx.Request;
                    if (HostLog.IsDebugEnabled())
                    {
                        HostLog.Debug("ApplicationStartup.BeforeRequest LOG START");
                        HostLog.Debug(string.Format("Request METHOD: {0} {1}", request.Method, request.Url));
                    }
                    // Logs only the first value of each header, and replaces the Authorization
                    // value with "***".
                    foreach (var header in request.Headers)
                        if (HostLog.IsDebugEnabled()) HostLog.Debug(string.Format("ApplicationStartup.BeforeRequest HEADER: {0} => {1}", header.Key, string.Equals(header.Key, "Authorization", StringComparison.OrdinalIgnoreCase) ? "***" : header.Value.ElementAt(0)));
                    var body = request.Body;
                    // A body Nancy did not buffer in memory is not read. After the buffered body
                    // is read as a string, the stream is moved back to position 0 so the route
                    // still reads the body from its start.
                    if (body.IsInMemory)
                    {
                        if (HostLog.IsDebugEnabled())
                        {
                            HostLog.Debug(string.Format("ApplicationStartup.BeforeRequest BODY: {0}", body.AsString()));
                            body.Seek(0, SeekOrigin.Begin);
                        }
                    }
                    else
                    {
                        if (HostLog.IsDebugEnabled()) HostLog.Debug(string.Format("Request {0} is too big then it is not buffered by nancy. Can't log the request.", request.Url));
                    }
                    if (HostLog.IsDebugEnabled()) HostLog.Debug("ApplicationStartup.BeforeRequest LOG END");
                }
                catch (Exception exLog)
                {
                    if (HostLog.IsErrorEnabled()) HostLog.Error("ApplicationStartup.BeforeRequest EX (ignored)", exLog);
                }
                return null;
            };
        }

        /// <summary>
        /// Example: a module in assembly "Nancy.Swagger" is kept. A module in another assembly is
        /// kept only if that assembly has [AssemblyMetadata("webapi:license", …)]. A warning is
        /// logged for each metadata attribute with a different key, and an assembly with no such
        /// attributes is dropped without a log line.
        /// </summary>
        protected override IEnumerable<ModuleRegistration> Modules
        {
            get {
                var hostModules = base.Modules.Where(m =>
                    {
                        var currentAssembly = m.ModuleType.Assembly;
                        var assemblyName = currentAssembly.GetName().Name;
                        if (assemblyName.StartsWith("Nancy.", StringComparison.OrdinalIgnoreCase))
                        {
                            if (HostLog.IsDebugEnabled()) HostLog.Debug(string.Format("Assembly '{0}' VALID: is 'Nancy.'", assemblyName));
                            // moduli nancy
                            return true;
                        }
                        var metadatas = currentAssembly.GetCustomAttributes(typeof(AssemblyMetadataAttribute), false);
                        var isLicenseAssembly = metadatas.Any(a =>
                        {
                            var metadata = a as AssemblyMetadataAttribute;
                            var ok = metadata != null && string.Equals("webapi:license", metadata.Key, StringComparison.OrdinalIgnoreCase);
                            if (ok) HostLog.Debug(string.Format("Assembly '{0}' VALID: with 'license'", assemblyName));
                            else if (HostLog.IsWarnEnabled()) HostLog.Warn(string.Format("Assembly '{0}' NOT VALID: no 'license'", assemblyName));
                            return ok;
                        });
                        return isLicenseAssembly;
                    }
                ).ToArray();
                // The subclass filter runs only on modules that already passed the assembly check.
                var allHostModules = FilterRegisteredModules(hostModules);
                if (HostLog.IsDebugEnabled())
                    foreach (var hostModule in allHostModules) if (HostLog.IsDebugEnabled()) HostLog.Debug(string.Format("Module '{0}' loaded", hostModule.ModuleType));
                return allHostModules;
            }
        }

        /// <summary>
        /// Hook for subclasses; the base returns the input unchanged, or an empty array for null.
        /// </summary>
        protected virtual ModuleRegistration[] FilterRegisteredModules(ModuleRegistration[] source)
        {
            // source can't be null but better to handle it gracefully
            return source ?? new ModuleRegistration[0];
        }

        /// <summary>
        /// Passes the gzip component's ILog calls to HostLog at the same level, and drops them when
        /// that level is disabled.
        /// </summary>
        private class HostLogAdapter : ILog
        {
            public void Info(string message, Exception ex = null)
            {
                if (HostLog.IsInfoEnabled()) HostLog.Info(message, ex);
            }

            public void Debug(string message, Exception ex = null)
            {
                if (HostLog.IsDebugEnabled()) HostLog.Debug(message, ex);
            }

            public void Warn(string message, Exception ex = null)
            {
                if (HostLog.IsWarnEnabled()) HostLog.Warn(message, ex);
            }

            public void Error(string message, Exception ex = null)
            {
                if (HostLog.IsErrorEnabled()) HostLog.Error(message, ex);
            }
        }

        /// <summary>
        /// Root path is the folder of the assembly holding this code; Nancy resolves relative
        /// locations such as static content directories from it.
        /// </summary>
        private class InternalRootPathProvider : IRootPathProvider, IHideObjectMembers
        {
            public string GetRootPath()
            {
                return Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location);
            }
        }
    }
}
