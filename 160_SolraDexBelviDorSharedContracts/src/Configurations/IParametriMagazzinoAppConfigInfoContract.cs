/*
 * Declares the app-config entry that exposes warehouse parameters together with the article and
 * variant code configurations, the same three values ISessionDataProvider also surfaces.
 */
using System;
using System.Collections.Generic;
using SolraDex.AlyCE.Common.Configuration;
using SolraDex.AlyCE.Extension;
using SolraDex.AlyCE.Shared.Contracts.DomainModel;

namespace SolraDex.AlyCE.Shared.Contracts.Configurations
{
    public interface IParametriMagazzinoAppConfigInfoContract : IAppConfigInfo, IPluginExtension, IDisposable
    {
        IParametroMagazzinoContract ParametriMagazzino { get; }
		IEnumerable<IConfigArticoloContract> ConfigurazioniArticolo { get; }
		IEnumerable<IConfigVarianteContract> ConfigurazioniVariante { get; }
    }
}
