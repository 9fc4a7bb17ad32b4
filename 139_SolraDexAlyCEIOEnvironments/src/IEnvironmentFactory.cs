using System.Runtime.InteropServices;

namespace SolraDex.AlyCE.IO.Environments
{
    /// <summary>
    /// Describes a factory for <see cref="IEnvironmentRepository"/>
    /// </summary>
    [ComVisible(true)]
    [Guid("de3be5f4-025b-41ee-aaaa-b19ee5d33e8e")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IEnvironmentFactory
    {
        /// <summary>
        /// Creates a <see cref="IEnvironmentRepository"/> for 'IEnvironmentModel'
        /// </summary>
        /// <param name="envRelativePath">The relative path of the environment file. [Default value = null]</param>
        /// <returns>The repository implementation.</returns>
        IEnvironmentRepository CreateRepository(string envRelativePath = null);
    }
}
