/*
 * Resolver that reports whether it can resolve an assembly name and loads the matching assembly.
 */
namespace SolraDex.AlyCE.ProjectGenerator.Utils
{
    using System.Reflection;

    public interface IAssemblyResolver
    {
        bool CanResolve(AssemblyName assemblyName);
        Assembly Load(AssemblyName assemblyName);
    }
}
