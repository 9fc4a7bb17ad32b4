using System;
using System.Collections.Generic;
using SolraDex.BelviDor.Common.Configuration;
using SolraDex.BelviDor.Extension;
using SolraDex.BelviDor.Shared.Contracts.DomainModel;

namespace SolraDex.BelviDor.Shared.Contracts.Configurations
{
    /// <summary>
    /// One provider supplies warehouse parameters together with article and variant coding
    /// configurations.
    /// </summary>
    public interface IParametriMagazzinoAppConfigInfoContract : IAppConfigInfo, IPluginExtension, IDisposable
    {
        IParametroMagazzinoContract ParametriMagazzino { get; }
		IEnumerable<IConfigArticoloContract> ConfigurazioniArticolo { get; }
		IEnumerable<IConfigVarianteContract> ConfigurazioniVariante { get; }
    }
}
