/*
 * Exposes the current session's data by fetching entries from ServerSession.Current's application
 * configuration by string identifier on every property read and returning one member of each;
 * nothing is cached here. The user account and company id come from BasicSessionDataAppConfigInfo
 * and the storage from SessionStorageAppConfigInfo. The remaining values come from entries known
 * only through their contract interfaces.
 */
using SolraDex.AlyCE.Common.Authentication;
using System.Collections.Generic;
using SolraDex.AlyCE.Extension;
using SolraDex.AlyCE.Resources;
using SolraDex.AlyCE.Shared.Diagnostics;
using SolraDex.AlyCE.Shared.Contracts;
using SolraDex.AlyCE.Shared.Contracts.Configurations;
using SolraDex.AlyCE.Shared.Contracts.DomainModel;
using SolraDex.AlyCE.Common.Configuration;

namespace SolraDex.AlyCE.Common.Session
{
    /// <summary>
    /// Classe per la gestione di dati di sessione.
    /// </summary>
    internal class SessionDataProvider : ISessionDataProvider
    {
        #region ISessionDataProvider Members

        public IUserAccount UserAccount
        {
            get
            {
                // The cast expects a BasicSessionDataAppConfigInfo under this key, and its
                // properties are read without a null check, so that entry must be registered for
                // the session.
                var conf = (BasicSessionDataAppConfigInfo)ServerSession.Current.ApplicationConfiguration.GetConfiguration(BasicSessionDataAppConfigInfo.ConfigInfoIdKey);
                return conf.UserAccount;
            }
        }

        public int IdAziendaCorrente
        {
            get
            {
                var ar = (BasicSessionDataAppConfigInfo)ServerSession.Current.ApplicationConfiguration.GetConfiguration(BasicSessionDataAppConfigInfo.ConfigInfoIdKey);
                // This is -1 when Init found no usable company code.
                return ar.IdAziendaCorrente;
            }
        }

        public IAziendaContract AziendaCorrente
        {
            get
            {
                var c = (IAziendaCorrenteAppConfigInfoContract)ServerSession.Current.ApplicationConfiguration.GetConfiguration("AziendaCorrenteAppConfigInfo");
                // If GetConfiguration yields null, the cast passes it through and the property
                // returns null instead of throwing.
                return c == null ? null : c.AziendaCorrente;
            }
        }

        public IGruppoPDCContract GruppoPianoDeiConti
        {
            get
            {
                var c = (IContoPDCAppConfigInfoContract)ServerSession.Current.ApplicationConfiguration.GetConfiguration("ContoPDCAppConfigInfo");
                return c == null ? null : c.GruppoPianoDeiConti;
            }
        }

        public IParametroMagazzinoContract ParametriMagazzino
        {
            get
            {
                var c = (IParametriMagazzinoAppConfigInfoContract)ServerSession.Current.ApplicationConfiguration.GetConfiguration("ParametriMagazzinoAppConfigInfo");
                return c == null ? null : c.ParametriMagazzino;
            }
        }

        public IEnumerable<IConfigArticoloContract> ConfigurazioniArticolo
        {
            get
            {
                var c = (IParametriMagazzinoAppConfigInfoContract)ServerSession.Current.ApplicationConfiguration.GetConfiguration("ParametriMagazzinoAppConfigInfo");
                // When the entry is absent an empty array is returned rather than null, so callers
                // can enumerate the result directly.
                return c == null ? new IConfigArticoloContract[] { } : c.ConfigurazioniArticolo;
            }
        }

        public IEnumerable<IConfigVarianteContract> ConfigurazioniVariante
        {
            get
            {
                var c = (IParametriMagazzinoAppConfigInfoContract)ServerSession.Current.ApplicationConfiguration.GetConfiguration("ParametriMagazzinoAppConfigInfo");
                return c == null ? new IConfigVarianteContract[] { } : c.ConfigurazioniVariante;
            }
        }

        public ISessionStorage Storage
        {
            get
            {
                var c = (ISessionStorageAppConfigInfo)ServerSession.Current.ApplicationConfiguration.GetConfiguration(SessionStorageAppConfigInfo.ConfigInfoIdKey);
                // Returns the entry itself, since SessionStorageAppConfigInfo implements
                // ISessionStorage and returns this; its Init must already have run for the storage
                // members to work.
                return c.Storage;
            }
        }
        #endregion
    }
}
