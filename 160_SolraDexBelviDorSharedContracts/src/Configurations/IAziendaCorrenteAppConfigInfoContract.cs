using SolraDex.BelviDor.Common.Configuration;
using SolraDex.BelviDor.Shared.Contracts.DomainModel;
using SolraDex.BelviDor.Extension;
using System;

namespace SolraDex.BelviDor.Shared.Contracts.Configurations
{
    /// <summary>
    /// The obsolete member is marked as an error, so any code that uses it fails to compile.
    /// </summary>
    public interface IAziendaCorrenteAppConfigInfoContract : IAppConfigInfo, IPluginExtension, IDisposable
    {
        /// <summary>
        /// Obsoleto
        /// </summary>
        [Obsolete("non usare", true)]
        bool UseEmptyIfNotFound { get; set; }
        IAziendaContract AziendaCorrente { get; }
    }
}
