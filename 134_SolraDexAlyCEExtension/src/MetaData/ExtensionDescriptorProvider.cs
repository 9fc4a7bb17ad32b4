namespace SolraDex.AlyCE.Extension.MetaData
{
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using Common;
    using Common.Configuration;
    using Common.Diagnostics;

    /// <summary>
    /// Provides extension descriptors
    /// </summary>
    public sealed class ExtensionDescriptorProvider : IFullExtensionDescriptorProvider
    {
        /// <summary>
        /// Trova tutte le estensioni della sessione, ovvero tutti i <see cref="IAppConfigInfo"/> da
        /// attivare all'apertura di una <see cref="Common.Authentication.ISession"/>.
        /// </summary>
        /// <returns>I descriptor trovati</returns>
        public IEnumerable<ExtensionDescriptor> FindSessionExtensions()
        {
            // Session extensions are those registered against the ISession type for the
            // IAppConfigInfo interface, so the lookup keys are those two type names.
            return this.FindRegisteredExtensions<IAppConfigInfo>(typeof(Common.Authentication.ISession));
        }

        /// <summary>
        /// Finds the registered extensions.
        /// </summary>
        /// <typeparam name="TExtensionInterface"></typeparam>
        /// <param name="targetType">Type of the target.</param>
        /// <returns></returns>
        public IEnumerable<ExtensionDescriptor> FindRegisteredExtensions<TExtensionInterface>(Type targetType)
            where TExtensionInterface : IPluginExtension
        {
            // Passes the closed generic type, so its ToString form, not the open definition, is
            // what gets matched.
            return FindRegisteredExtensions(typeof(TExtensionInterface), targetType);
        }

        /// <summary>
        /// Finds the registered extensions.
        /// </summary>
        /// <param name="extensionInterface">The extension interface.</param>
        /// <param name="targetType">Type of the target.</param>
        /// <returns></returns>
        private static IEnumerable<ExtensionDescriptor> FindRegisteredExtensions(Type extensionInterface, Type targetType)
        {
            // Never returns null to callers: a null result becomes an empty array, and the result
            // is copied to an array so the caller holds no live list.
            var extensions = ExtensionDescriptorRepository.FindRegisteredExtensions(extensionInterface, targetType);

            return extensions == null ? new ExtensionDescriptor[0] : extensions.ToArray();
        }

        /// <summary>
        /// Finds the registered extensions by id.
        /// </summary>
        /// <param name="extensionsId">The extensions id.</param>
        /// <returns></returns>
        public IEnumerable<ExtensionDescriptor> FindRegisteredExtensionsById(
            IEnumerable<Guid> extensionsId)
        {
            // An empty or null id list yields an empty array without touching the database.
            var extensions = ExtensionDescriptorRepository.FindRegisteredExtensionsById(extensionsId);

            return extensions == null ? new ExtensionDescriptor[0] : extensions.ToArray();
        }

        /// <summary>
        /// Registers the extension.
        /// </summary>
        /// <typeparam name="TExtensionInterface">The type of the extension interface.</typeparam>
        /// <param name="extendedType">Type of the extended.</param>
        /// <param name="extensionType">Type of the extension.</param>
        void IFullExtensionDescriptorProvider.RegisterExtension<TExtensionInterface>(
            Type extendedType, Type extensionType)
        {
            // Throws if the interface is not assignable from the extension type or is not listed
            // in the known-interface catalogue.
            ExtensionDescriptorRepository.RegisterExtension<TExtensionInterface>(extendedType, extensionType);
        }

        /// <summary>
        /// Deletes the extension.
        /// </summary>
        /// <param name="extension">The extension.</param>
        void IFullExtensionDescriptorProvider.DeleteExtension(ExtensionDescriptor extension)
        {
            // The null check comes before the cast call because reading Id would otherwise fail
            // with a less helpful exception.
            if (extension == null)
            {
                throw new System.ArgumentNullException("extension");
            }

            ((IFullExtensionDescriptorProvider)this).DeleteExtension(extension.Id);
        }

        /// <summary>
        /// Deletes the extension.
        /// </summary>
        /// <param name="extensionId">The extension id.</param>
        void IFullExtensionDescriptorProvider.DeleteExtension(Guid extensionId)
        {
            // Removes the row physically; the IsRemoved flag is not used here.
            ExtensionDescriptorRepository.DeleteExtension(extensionId);
        }
    }
}
