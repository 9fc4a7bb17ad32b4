using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;

namespace SolraDex.AlyCE.IO.Environments
{
    /// <summary>
    /// Defines the behavior of an environment repository.
    /// </summary>
    [ComVisible(true)]
    [Guid("59ca9eb6-7b54-4129-8b69-649808d60e76")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IEnvironmentRepository
    {
        /// <summary>
        /// Finds the record described by the unique <see cref="IEnvironmentModel.Id"/>.
        /// </summary>
        /// <param name="id">The record unique <see cref="IEnvironmentModel.Id"/></param>
        /// <returns>The record found or 'null' if no records with the specified ID is not present.</returns>
        [DispId(1)]
        IEnvironmentModel Read(int id);

        /// <summary>
        /// Finds the record described by the unique <see cref="IEnvironmentModel.Scope"/>.
        /// </summary>
        /// <param name="scope">The record unique <see cref="IEnvironmentModel.Scope"/></param>
        /// <returns>The record found or 'null' if no records with the specified Scope is not present.</returns>
        [DispId(2)]
        IEnvironmentModel ReadByScope(string scope);

        /// <summary>
        /// Gets all the records stored.
        /// </summary>
        /// <param name="includeRemoved">Whether to include or not the removed environments.</param>
        /// <returns>The list of 'IEnvironmentModel's</returns>
        [DispId(3)]
        IEnumerable ReadAll(bool includeRemoved = false);

        /// <summary>
        /// Updates or inserts the specified model.
        /// </summary>
        /// <param name="model">The model to publish</param>
        /// <param name="forceInsert">Force to insert new item, even <see cref="IEnvironmentModel.Id"/> is not zero.</param>
        /// <returns>Whether the model is published or not.</returns>
        [DispId(4)]
        bool Publish(IEnvironmentModel model, bool forceInsert = false);

        /// <summary>
        /// Marks the environment as removed.
        /// </summary>
        /// <param name="model">The IEnvironmentModel to delete.</param>
        /// <returns>Whether the environment is deleted or not.</returns>
        [DispId(5)]
        bool Delete(IEnvironmentModel model);

        /// <summary>
        /// Marks the environment with the specified id as removed.
        /// </summary>
        /// <param name="id">The environment id</param>
        /// <returns>Whether the environment is deleted or not</returns>
        [DispId(6)]
        bool Delete(int id);
    }
}
