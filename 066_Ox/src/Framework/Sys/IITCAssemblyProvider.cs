/*
 * Abstracts assembly access: listing the loaded and entry assemblies, loading by string or
 * AssemblyName, finding an assembly by name, getting the assembly for a Type and resolving types
 * by name. Each type lookup takes throwOnError and ignoreCase in the same order as
 * Type.GetType(string, bool, bool).
 */
namespace Ox.Framework.Sys
{
    using System.Reflection;





    //INTERFACE Ox.Framework.Sys.IITCAssemblyProvider;

    /// <summary>
    /// Abstraction d'un fournisseur d'assembly.
    /// </summary>
	public interface IITCAssemblyProvider 
	{
        Assembly[] GetAssemblies();
        Assembly GetEntryAssembly();
        Assembly Load(string assemblyName);
        Assembly Load(AssemblyName assemblyName);
        AssemblyName GetAssemblyName(string assemblyName);
        Assembly GetAssembly(System.Type assemblyType);
        System.Type GetType(string fullNameTypeAndAssembly, bool throwOnError, bool ignoreCase);
        System.Type FindTypeInAssembly(Assembly assembly, string typeName, bool throwOnError, bool ignoreCase);
        System.Type GetTypeWithReflectionPermission(string typeString, bool throwOnError, bool ignoreCase);
        System.Type GetTypeCharge(string typeName, bool throwOnError, bool ignoreCase);
        Assembly FindAssembly(AssemblyName in_AssembyName);
        Assembly FindAssembly(string fullNameAssembly);
    }
}
