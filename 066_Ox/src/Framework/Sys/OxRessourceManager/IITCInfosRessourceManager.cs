/*
 * Pairs a ResourceManager with the assembly that holds its resources, and reads strings from it by
 * name.
 */
using System.Resources;
using System.Reflection;

#pragma warning disable 1591 // Désactiver : missing XML comment

namespace Ox.Framework.Sys.OxRessourceManager
{
    public interface IITCInfosRessourceManager
    {
        Assembly AssemblyRessource { get; }
        string GetString(string name);
        ResourceManager ResourceMan { get; }
    }
}
