using System;
using SolraDex.BelviDor.Common.Configuration;
using SolraDex.BelviDor.Extension;

namespace SolraDex.BelviDor.Shared.Contracts.Configurations
{
    /// <summary>
    /// Disposable plugin that exposes the session storage.
    /// </summary>
    public interface ISessionStorageAppConfigInfo : IAppConfigInfo, IPluginExtension, IDisposable
    {
        ISessionStorage  Storage { get; }
    }
}
