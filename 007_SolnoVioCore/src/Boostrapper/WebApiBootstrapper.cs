/*
 * Configures the web API host. It discards every module whose full type name contains "wfo", in
 * any case. When CServerConfig.ProductionMode is false, it sets Swagger info, registers the
 * storage as IConnectionStringSearcher, installs a resolver that pairs controllers with metadata
 * modules by type name, and serves swagger/docs as static content. In production mode those steps
 * are skipped, and HomeModule, TestWfoModule and SwaggerModule are removed from the module list.
 * The one storage object is cast to IConnectionStringSearcher and IStorageProvider, so it must
 * implement both, or the cast throws InvalidCastException.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using SolnoVio.Core.Authentication.Infrastructure.DataBase;
using SolnoVio.Core.Module;
using Nancy;
using Nancy.Bootstrapper;
using Nancy.Conventions;
using Nancy.TinyIoc;
using Newtonsoft.Json;
using Nancy.Swagger.Modules;
using Nancy.Metadata.Modules;
using Nancy.Swagger.Services;
using WebApi.Shared;

namespace SolnoVio.Core.Boostrapper
{
    internal class WebApiBootstrapper : BaseBootstrapper
    {
        /// <summary>
        /// Kept here because the base field is private, and the casts below need it.
        /// </summary>
        private readonly IAuthDataFactory _storage;

        private const string VersionValue = "v1";

        internal WebApiBootstrapper(IAuthDataFactory storage)
            :base(storage)
        {
            _storage = storage;
        }

        /// <summary>
        /// The Swagger registrations are made before base startup adds gzip and the logging hook.
        /// </summary>
        protected override void ApplicationStartup(TinyIoCContainer container, IPipelines pipelines)
        {
            if (!CServerConfig.ProductionMode)
            {
                if (HostLog.IsDebugEnabled()) HostLog.Debug("ProductionMode: SwaggerMetadataProvider+IMetadataModuleResolver handled");
                SwaggerMetadataProvider.SetInfo("SolnoVio", VersionValue, "Servizio SolnoVio", null, null);
                // Registers the same storage instance; the cast fails at startup if it does not
                // implement IConnectionStringSearcher.
                container.Register<IConnectionStringSearcher>((IConnectionStringSearcher)_storage);
                container.Register<IMetadataModuleResolver, InternalMetadataModuleResolver>();
            }
            else
            {
                if (HostLog.IsInfoEnabled()) HostLog.Info("ProductionMode: SwaggerMetadataProvider+IMetadataModuleResolver ignored");
            }
            base.ApplicationStartup(container, pipelines);
        }

        /// <summary>
        /// Runs after the base assembly filter. Example: a type named "X.WfoTasksController"
        /// contains "Wfo" and is removed in every mode, and a type with a null FullName is removed
        /// as well.
        /// </summary>
        protected override ModuleRegistration[] FilterRegisteredModules(ModuleRegistration[] source)
        {
            var allModules = base.FilterRegisteredModules(source);
            var modules = allModules.Where(m => m.ModuleType != null && m.ModuleType.FullName != null)
                .Where(m => m.ModuleType.FullName.IndexOf("wfo", StringComparison.OrdinalIgnoreCase) == -1);
            if (CServerConfig.ProductionMode) // Alyante.Health (non sono ammessi modelli WFO, modulo di 'home', modulo di 'swagger')
            {
                if (HostLog.IsDebugEnabled()) HostLog.Debug("ProductionMode: SwaggerModule+HomeModule ignored");
                modules = modules.Where(m => m.ModuleType != typeof(HomeModule)
                             && m.ModuleType != typeof(TestWfoModule) // esludo il test wfo
                             && m.ModuleType != typeof(SwaggerModule));
            }
            else // locale con server per tutti i moduli
            {
                if (HostLog.IsInfoEnabled()) HostLog.Info("ProductionMode: SwaggerModule+HomeModule handled");
            }
            return modules.ToArray();
        }

        protected override void ConfigureConventions(NancyConventions nancyConventions)
        {
            if (!CServerConfig.ProductionMode)
            {
                if (HostLog.IsDebugEnabled()) HostLog.Debug("ProductionMode: SwaggerDocs configuration handled");
                // Maps request path swagger/docs to the swagger/docs folder under the root path
                // from the base class.
                nancyConventions.StaticContentsConventions.Add(StaticContentConventionBuilder.AddDirectory("swagger/docs", "swagger/docs"));
            }
            else
            {
                if (HostLog.IsInfoEnabled()) HostLog.Info("ProductionMode: SwaggerDocs configuration ignored");
            }
            base.ConfigureConventions(nancyConventions);
        }

        protected override void ConfigureApplicationContainer(TinyIoCContainer container)
        {
            base.ConfigureApplicationContainer(container);
            // Also registers the storage instance as IStorageProvider; the base has already
            // registered it as IAuthDataFactory.
            container.Register<IStorageProvider, IStorageProvider>((IStorageProvider)_storage);
        }

        /// <summary>
        /// Pairs a Nancy controller with its Swagger metadata module by type name, using the
        /// metadata modules handed to the constructor.
        /// </summary>
        private class InternalMetadataModuleResolver : IMetadataModuleResolver
        {
            private readonly IEnumerable<IMetadataModule> _modules;

            public InternalMetadataModuleResolver(IEnumerable<IMetadataModule> modules)
            {
                if (modules == null) throw new ArgumentNullException("modules");
                _modules = modules;
            }

            // se 'Controller' viene rimpiazzato con 'Metadata'
            private IMetadataModule TryGetMetadataModule(INancyModule module)
            {
                string modName;
                var fullName = module.GetType().FullName;
                var items = fullName.Split('.'); // tree structure
                var treeBoundaryIndex = items.Length - 1; // at least one
                // A type with no namespace has one segment, so it returns null without searching.
                if (treeBoundaryIndex < 1) return null;
                // Namespace.Controller => Namespace.Metadata
                var nmsp1 = string.Join(".", items.Take(treeBoundaryIndex)); // namespaces
                var sep1 = string.IsNullOrEmpty(nmsp1) ? string.Empty : ".";
                var contrCls = items[treeBoundaryIndex];
                // Replaces every "Controller" occurrence; a class name without it stays unchanged.
                var metCls = contrCls.Replace("Controller", "MetadataController");
                modName = string.Format("{0}{1}{2}", nmsp1, sep1, metCls);
                var metMod1 = _modules.FirstOrDefault(m => string.Equals(modName, m.GetType().FullName, StringComparison.Ordinal));
                if (metMod1 != null) return metMod1;

                // Namespace.Controller => Namespace.Metadata.Metadata
                modName = string.Format("{0}{1}Metadata.{2}", nmsp1, sep1, metCls);
                var metMod2 = _modules.FirstOrDefault(m => string.Equals(modName, m.GetType().FullName, StringComparison.Ordinal));
                if (metMod2 != null) return metMod2;

                // The third candidate needs at least two namespace segments, because it drops the
                // last one.
                if (treeBoundaryIndex >= 2) // Namespace1.Namespace2.Controller => Namespace1.Metadata.Metadata
                {
                    nmsp1 = string.Join(".", items.Take(treeBoundaryIndex - 1));
                    sep1 = string.IsNullOrEmpty(nmsp1) ? string.Empty : ".";
                    modName = string.Format("{0}{1}Metadata.{2}", nmsp1, sep1, metCls);
                    var metMod4 = _modules.FirstOrDefault(m => string.Equals(modName, m.GetType().FullName, StringComparison.Ordinal));
                    if (metMod4 != null) return metMod4;
                }
                return null;
            }

            /// <summary>
            /// Returns null when no candidate matches, and logs the pairing at debug level when one
            /// does.
            /// </summary>
            public IMetadataModule GetMetadataModule(INancyModule module)
            {
                var metadataModule = TryGetMetadataModule(module);
                if (metadataModule == null) return null;
                if (HostLog.IsDebugEnabled()) HostLog.Debug(string.Format("MetadataController '{0}' FOUND for Controller '{1}'", metadataModule.GetType().Name, module.GetType().Name));
                return metadataModule;
            }
        }
    }
}
