namespace Ox.Framework.Sys
{
    using System;

    //INTERFACE Ox.Framework.Sys.IITCAssemblySearchProvider;

    /// <summary>
    /// Fournisseur de recherche d'un assembly.
    /// </summary>
	public interface IITCAssemblySearchProvider
	{
        /// <summary>
        /// Mode de recherche des assemblys.
        /// </summary>
        SearchAssemblyMode SearchMode { get; }
        /// <summary>
        /// Fourni la liste des directorys de base de recherche.
        /// </summary>
        /// <param name="assemblyName">Assembly a rechercher.</param>
        /// <param name="root">Base de recherche.</param>
        /// <returns></returns>
        string[] GetDirectory(string assemblyName, string root);
        /// <summary>
        /// Extension d'assembly.
        /// </summary>
        /// <returns></returns>
        string[] GetAssemblyExtensions();
        /// <summary>
        /// Fourni la liste des fichiers pour un assembly.
        /// </summary>
        /// <param name="assemblyName">Assembly a rechercher.</param>
        /// <param name="root">Base directory.</param>
        /// <returns></returns>
        string[] BuildAssembliesFile(string assemblyName, string root);
        /// <summary>
        /// Fourni le premier fichier de l'assembly disponible dans le directory root.
        /// </summary>
        /// <param name="assemblyName">Assembly a rechercher.</param>
        /// <param name="root">Base directory.</param>
        /// <returns></returns>
        string GetAssemblyFile(string assemblyName, string root);
        /// <summary>
        /// Indique si les fichiers d'ssemblies existe.
        /// </summary>
        /// <param name="assemblyName"></param>
        /// <param name="root"></param>
        /// <returns></returns>
        bool IsExist(string assemblyName, string root);
    }
    //ENUM Ox.Framework.Sys.SearchAssemblyMode;
    [Serializable()]
    public enum SearchAssemblyMode
    {
        /// <summary>
        /// FirstFound stops at the first matching file. Unic expects a single match.
        /// </summary>
        FirstFound = 0,
        Unic = 1,
    }
}
