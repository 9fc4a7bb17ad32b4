namespace SolraDex.AlyCE.Extension.MetaData
{
    using System;
    using System.Collections.Generic;
    using Common.Configuration;

    /// <summary>
    /// Provides extension descriptors
    /// </summary>
    public interface IExtensionDescriptorProvider
    {
        /// <summary>
        /// Retrieves all the extension for <see cref="IAppConfigInfo"/> that must be inizialized during <see cref="Common.Authentication.ISession"/> creation
        /// </summary>
        /// <returns>A list of <see cref="ExtensionDescriptor"/></returns>
        IEnumerable<ExtensionDescriptor> FindSessionExtensions();

        /// <summary>
        /// Finds the registered extensions.
        /// </summary>
        /// <typeparam name="TExtensionInterface">The type of the extension interface.</typeparam>
        /// <param name="targetType">Type of the target.</param>
        /// <returns>A list of <see cref="ExtensionDescriptor"/></returns>
        IEnumerable<ExtensionDescriptor> FindRegisteredExtensions<TExtensionInterface>(Type targetType) where TExtensionInterface : IPluginExtension;

        /// <summary>
        /// Finds the registered extensions by id.
        /// </summary>
        /// <param name="extensionsId">The extensions id.</param>
        /// <returns>A list of <see cref="ExtensionDescriptor"/></returns>
        IEnumerable<ExtensionDescriptor> FindRegisteredExtensionsById(IEnumerable<Guid> extensionsId);
    }

    /// <summary>
    /// Adds write operations; FindSessionExtensions and the lookups stay read-only on the base
    /// interface.
    /// </summary>
    public interface IFullExtensionDescriptorProvider : IExtensionDescriptorProvider
    {
        /// <summary>
        /// Registers the extension.
        /// </summary>
        /// <typeparam name="TExtensionInterface">The type of the extension interface.</typeparam>
        /// <param name="extendedType">Type of the extended.</param>
        /// <param name="extensionType">Type of the extension.</param>
        void RegisterExtension<TExtensionInterface>(Type extendedType, Type extensionType) where TExtensionInterface : IPluginExtension;

        /// <summary>
        /// Deletes an extension
        /// </summary>
        /// <param name="extension">The extension.</param>
        void DeleteExtension(ExtensionDescriptor extension);

        /// <summary>
        /// Deletes the extension.
        /// </summary>
        /// <param name="extensionId">The extension id.</param>
        void DeleteExtension(Guid extensionId);
    }
}
