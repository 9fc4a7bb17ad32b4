/*
 * Resolves assemblies from resources embedded in this assembly whose names begin with the
 * EmbeddedAssemblies prefix, for use with AssemblyHelper. The resource list is read once, at
 * construction.
 */
using System;
using System.Linq;
using System.Reflection;

namespace SolraDex.AlyCE.ProjectGenerator.Utils
{
    public class EmbeddedResourceAssemblyResolver : IAssemblyResolver
    {
        private readonly Assembly _currentAssembly;
        private readonly EmbeddedResourceInfo[] _embeddedDependancies;

        public EmbeddedResourceAssemblyResolver()
        {
            _currentAssembly = typeof(EmbeddedResourceAssemblyResolver).Assembly;
            _embeddedDependancies = EnumerateEmbeddedDependancies();
        }

        private EmbeddedResourceInfo[] EnumerateEmbeddedDependancies()
        {
            // Strips the prefix, its trailing dot and every ".dll", so resource
            // SolraDex.AlyCE.ProjectGenerator.EmbeddedAssemblies.Foo.Bar.dll maps to assembly name
            // Foo.Bar.
            return _currentAssembly.GetManifestResourceNames()
                .Where(manifestResource => manifestResource.StartsWith("SolraDex.AlyCE.ProjectGenerator.EmbeddedAssemblies"))
                .Select(resource => new EmbeddedResourceInfo(resource, resource.Substring("SolraDex.AlyCE.ProjectGenerator.EmbeddedAssemblies".Length + 1).Replace(".dll", "")))
                .ToArray();
        }

        public bool CanResolve(AssemblyName assemblyName)
        {
            // Only the simple name is compared, so the version, culture and public key token of
            // the request are ignored.
            return _embeddedDependancies
                .Any(e => e.AssemblyName == assemblyName.Name);
        }

        public Assembly Load(AssemblyName assemblyName)
        {
            // Single throws when no resource, or more than one, maps to the name; callers test
            // CanResolve first, as AssemblyHelper does.
            var embeddedAssembly = _embeddedDependancies
                .Single(e => e.AssemblyName == assemblyName.Name);

            using (var dataStream = _currentAssembly.GetManifestResourceStream(embeddedAssembly.ResourceName))
            {
                if (dataStream != null)
                {
                    var bytes = new byte[dataStream.Length];
                    dataStream.Read(bytes, 0, bytes.Length);

                    // Loaded from raw bytes, so the assembly has no file location of its own.
                    return Assembly.Load(bytes);
                }

                throw new InvalidOperationException(string.Format("cannot load resorce {0}", embeddedAssembly.ResourceName));
            }
        }
        
        
        
        private class EmbeddedResourceInfo
        {
            public EmbeddedResourceInfo(string resourceName, string assemblyName)
            {
                ResourceName = resourceName;
                AssemblyName = assemblyName;
            }
            
            internal string ResourceName { get; private set; }
            internal string AssemblyName { get; private set; }
        }
    }
}
