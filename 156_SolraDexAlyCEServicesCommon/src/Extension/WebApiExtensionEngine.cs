/*
 * Builds an executor holding every extension registered for a type. It asks an
 * ExtensionDescriptorProvider for the registrations of TExtensionInterface against extendedType.
 * It then creates each one from its activation info through FactoryBase and adds it to a new
 * TExtenderType.
 */
using System;
using SolraDex.AlyCE.Extension;
using SolraDex.AlyCE.Extension.MetaData;

namespace SolraDex.AlyCE.Services.Common.Extension
{
    public class WebApiExtensionEngine : IWebApiExtensionEngine
    {
        public TExtenderType CreateExtender<TExtenderType, TExtensionInterface, TDTO>(Type extendedType)
            where TExtenderType : class, IExtenderExecutor, TExtensionInterface, new()
            where TExtensionInterface : IDTOBaseExtender<TDTO>
            where TDTO : IDTO
        {
            // A new provider is created on every call, so nothing is cached between calls.
            IExtensionDescriptorProvider provider = new ExtensionDescriptorProvider();
            var extensions = provider.FindRegisteredExtensions<TExtensionInterface>(extendedType);
            TExtenderType executor = new TExtenderType();
            foreach (var extension in extensions)
            {
                object obj = SolraDex.AlyCE.Common.FactoryBase.CreateInstance(extension.ActivationInfo);
                var pluginExtension = obj as IPluginExtension;
                executor.Add(pluginExtension);
            }
            return executor;
        }
    }
}
