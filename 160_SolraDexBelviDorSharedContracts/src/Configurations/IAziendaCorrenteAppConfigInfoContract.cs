/*
 * Declares the app-config entry that exposes the current company; like the sibling config
 * contracts it is also a plugin extension and disposable.
 */
using SolraDex.AlyCE.Common.Configuration;
using SolraDex.AlyCE.Shared.Contracts.DomainModel;
using SolraDex.AlyCE.Extension;
using System;

namespace SolraDex.AlyCE.Shared.Contracts.Configurations
{
    public interface IAziendaCorrenteAppConfigInfoContract : IAppConfigInfo, IPluginExtension, IDisposable
    {
        /// <summary>
        /// Obsoleto
        /// </summary>
        [Obsolete("non usare", true)]
        bool UseEmptyIfNotFound { get; set; }
        /// <summary>
        /// UseEmptyIfNotFound above is obsolete as an error, so any use fails to compile and only
        /// this property is usable.
        /// </summary>
        IAziendaContract AziendaCorrente { get; }
    }
}
