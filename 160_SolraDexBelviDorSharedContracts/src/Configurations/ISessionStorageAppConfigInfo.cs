/*
 * Declares the app-config entry that hands out the session storage object shared across layers.
 */
using System;
using SolraDex.AlyCE.Common.Configuration;
using SolraDex.AlyCE.Extension;

namespace SolraDex.AlyCE.Shared.Contracts.Configurations
{
    public interface ISessionStorageAppConfigInfo : IAppConfigInfo, IPluginExtension, IDisposable
    {
        ISessionStorage  Storage { get; }
    }
}
