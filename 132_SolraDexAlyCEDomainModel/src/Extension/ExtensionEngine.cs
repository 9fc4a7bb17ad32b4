/*
 * Builds the executor for an extended type by finding the extensions registered for
 * TExtensionInterface on that type, creating one instance per registered extension and adding each
 * to a new TExtenderType, which is returned. Every call makes its own descriptor provider and
 * executor, so no state is kept between calls.
 */
namespace SolraDex.AlyCE.DomainModel.Extension
{
    using System;
    using SolraDex.AlyCE.Common;
    using SolraDex.AlyCE.Extension;
    using SolraDex.AlyCE.Extension.MetaData;

    /// <summary>
    /// Implementa l'mplementazione dell'<see cref="SolraDex.AlyCE.DomainModel.Extension.IExtensionEngine"/>
    /// </summary>
    public sealed class ExtensionEngine : IExtensionEngine
    {
        /// <summary>
        /// Crea un'estensione.
        /// </summary>
        /// <typeparam name="TExtenderType">Il tipo dell'estensione.</typeparam>
        /// <typeparam name="TExtensionInterface">L'interfaccia dell'estensione.</typeparam>
        /// <typeparam name="TEntity">Il tipo dell'entità relativa all'estensione.</typeparam>
        /// <param name="extendedType">Il <see cref="T:System.Type"/> esteso dall'estensione.</param>
        /// <returns>Un'estensione.</returns>
        public TExtenderType CreateExtender<TExtenderType, TExtensionInterface, TEntity>(Type extendedType)
            where TExtenderType : class, IExtenderExecutor, TExtensionInterface, new()
            where TEntity : BaseEntity
            where TExtensionInterface : IEntityBasedExtender<TEntity>
        {
            IExtensionDescriptorProvider descriptorsProvider = new ExtensionDescriptorProvider();
            // With no registered extensions the loop does not run, and an empty executor is
            // returned.
            var descriptors = descriptorsProvider.FindRegisteredExtensions<TExtensionInterface>(extendedType);

            var plugins = new TExtenderType();
            foreach (var registeredExtension in descriptors)
            {
                // If the created object is not an IPluginExtension, the cast yields null and null
                // is what gets passed to Add.
                var extender = FactoryBase.CreateInstance(registeredExtension.ActivationInfo) as IPluginExtension;
                plugins.Add(extender);
            }

            return plugins;
        }
    }
}
