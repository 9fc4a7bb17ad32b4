using System;
using System.ComponentModel.Composition.Hosting;
using System.IO;
using System.Reflection;

namespace SolraDex.AlyCE.Presentation.Plugins
{
    /// <summary>
    /// Registers the program's plug-ins once, at start: the MEF parts of the program itself and of
    /// the assemblies in the "Plugins" folder beside it, in one container that the program's views
    /// take their plug-ins from.
    /// </summary>
    public static class Bootstrap
    {
        public const string PluginsFolder = "Plugins";

        private static readonly object SyncRoot = new object();

        public static CompositionContainer Container { get; private set; }

        public static void InitializePlugins()
        {
            InitializePlugins(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, PluginsFolder));
        }

        /// <summary>Builds the container once; later calls keep the first one.</summary>
        public static void InitializePlugins(string pluginsDirectory)
        {
            lock (SyncRoot)
            {
                if (Container != null) return;
                var catalog = new AggregateCatalog();
                var entry = Assembly.GetEntryAssembly();
                if (entry != null) catalog.Catalogs.Add(new AssemblyCatalog(entry));
                if (Directory.Exists(pluginsDirectory)) catalog.Catalogs.Add(new DirectoryCatalog(pluginsDirectory));
                Container = new CompositionContainer(catalog);
            }
        }
    }
}
