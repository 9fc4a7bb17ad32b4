using System;
using SolraDex.BelviDor.Common.Configuration;
using SolraDex.BelviDor.Extension;
using SolraDex.BelviDor.Shared.Contracts.DomainModel;
using SolraDex.BelviDor.Shared.Contracts.Services;

namespace SolraDex.BelviDor.Shared.Contracts.Configurations
{
    /// <summary>
    /// Supplies the chart-of-accounts group exposed through the session data provider.
    /// </summary>
    public interface IContoPDCAppConfigInfoContract : IAppConfigInfo, IPluginExtension, IDisposable
    {
        IGruppoPDCContract GruppoPianoDeiConti { get; }
    }
}
