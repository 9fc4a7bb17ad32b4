/*
 * Declares the app-config entry that exposes the PDC group, which carries account proposals, the
 * level count and the analytic edit mask.
 */
using System;
using SolraDex.AlyCE.Common.Configuration;
using SolraDex.AlyCE.Extension;
using SolraDex.AlyCE.Shared.Contracts.DomainModel;
using SolraDex.AlyCE.Shared.Contracts.Services;

namespace SolraDex.AlyCE.Shared.Contracts.Configurations
{
    public interface IContoPDCAppConfigInfoContract : IAppConfigInfo, IPluginExtension, IDisposable
    {
        IGruppoPDCContract GruppoPianoDeiConti { get; }
    }
}
