/*
 * Configures the WFO host. It keeps only modules whose full type name contains "wfo" in any case,
 * which is the opposite of the web API host's filter. It registers DataFlowBus as a singleton
 * IDataFlowBus before the base registrations.
 */
using System;
using System.Linq;
using Nancy;
using SolraDex.FenriVia.WFO.Shared;
using Nancy.Bootstrapper;
using SolnoVio.Core.Authentication.Infrastructure.DataBase;
using SolnoVio.Core.Module;
using Nancy.TinyIoc;
using WebApi.Shared;
using DataFlowBus = SolnoVio.Core.DataFlowBus;

namespace SolnoVio.Core.Boostrapper
{
    internal class WfoBootstrapper : BaseBootstrapper
    {
        internal WfoBootstrapper(IAuthDataFactory storage) : base(storage)
        {
        }

        protected override void ConfigureApplicationContainer(TinyIoCContainer container)
        {
            // Singleton: every resolution in the application container returns one shared bus.
            container.Register<IDataFlowBus, DataFlowBus>().AsSingleton();
            base.ConfigureApplicationContainer(container);
        }

        protected override ModuleRegistration[] FilterRegisteredModules(ModuleRegistration[] source)
        {
            var allModules = base.FilterRegisteredModules(source);
            // Types with a null FullName are dropped before the "wfo" name test.
            var modules = allModules.Where(m => m.ModuleType != null && m.ModuleType.FullName != null)
                .Where(m => m.ModuleType.FullName.IndexOf("wfo", StringComparison.OrdinalIgnoreCase) != -1);
            return modules.ToArray();
        }
    }
}
