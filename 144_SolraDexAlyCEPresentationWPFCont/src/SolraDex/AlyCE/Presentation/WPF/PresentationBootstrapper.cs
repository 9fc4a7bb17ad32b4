/*
 * Prism Unity bootstrapper with no shell. It maps the service locator, event aggregator and
 * presentation manager in the container.
 */
using System.Windows;

using Microsoft.Practices.Prism.UnityExtensions;
using Microsoft.Practices.ServiceLocation;

using SolraDex.AlyCE.Presentation.Manager;

using Microsoft.Practices.Prism.Events;
namespace SolraDex.AlyCE.Presentation.WPF
{
    public class PresentationBootstrapper : UnityBootstrapper
    {
        #region Overrides of UnityBootstrapper

        protected override DependencyObject CreateShell()
        {
            // Returns no shell object, so the bootstrapper creates no main window.
            return null;
        }

        protected override void ConfigureContainer()
        {
            // The base runs first. Because of RegisterTypeIfMissing, mappings that already exist,
            // including any the base made, are kept rather than replaced.
            base.ConfigureContainer();

            // The last argument, true, registers each type as a singleton, so every resolve
            // returns the same instance.
            this.RegisterTypeIfMissing(typeof(IServiceLocator), typeof(UnityServiceLocatorAdapter), true);
            //register locator
            this.RegisterTypeIfMissing(typeof(IEventAggregator), typeof(EventAggregator), true);
            //register event aggregator
            this.RegisterTypeIfMissing(
                typeof(IPresentationManager),
                typeof(PresentationManager),
                true);
            //register presentation maanger
        }

        #endregion        
    }
}
