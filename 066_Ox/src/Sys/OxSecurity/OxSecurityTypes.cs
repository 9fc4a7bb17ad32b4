// Written from the callers in this part (the original file is missing): the contracts and
// small types of this namespace that the code uses.

using Ox.Framework.Sys.PRISATROReflection;
using Ox.Sys.Network;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Net;
using System.Reflection;

namespace Ox.Sys.OxSecurity
{
    public interface IBuildAppIdProvider
    {
        KeyValuePair<string, string>? GetAssemblyAppId(Assembly assembly);
    }

    public interface IFactoryWSDataContext : IITCIdInstance<Type, IFactoryWSDataContext>
    {
        IWSDataContext NewWSDataContext(IWSIdentity identity);
        IWSDataContext NewWSDataContext(IWSIdentity identity, object[] args);
    }

    public interface IFactoryWSDataContextExtended
    {
        IWSDataContext NewWSDataContext(IWSIdentity identity, Type key);
        IWSDataContextExtended NewWSDataContextExtended(IWSIdentity identity);
        IWSDataContext NewWSDataContext(IWSIdentity identity, Type key, object[] args);
    }

    public interface IOxAppIdProvider
    {
    }

    public interface IWSDataContext : IITCIdInstance<Type, IWSDataContext>
    {
        IWSIdentity Identity { get; }
    }

    public interface IWSDataContextExtended : IWSDataContext
    {
        void Refresh();
        IWSIdentityContextCache WSIdentityContextCache { get; }
    }

    public interface IWSIdentity
    {
        int AccountId { get; }
        string CountryISOCode { get; }
        int CurrencyCode { get; }
        bool IsAdmin { get; }
        bool IsOpenEntreprise { get; }
        string IsoLang { get; }
        int LangId { get; }
        string SecurityKey { get; }
        string SiteName { get; }
        AuthenticationStatusCode Status { get; }
        string Token { get; }
    }

    public interface IWSIdentityContext
    {
        IWSDataContext Context { get; set; }
    }

    public interface IWSIdentityContextCache
    {
        bool IsSynchronized { get; }
        void RefreshAll(IWSIdentity identity);
        object SyncRoot { get; }
        void AddDataContext(IWSDataContext dataContext);
        IWSDataContext GetDataContext(IWSIdentity identity, Type typeOfContext);
    }
}
