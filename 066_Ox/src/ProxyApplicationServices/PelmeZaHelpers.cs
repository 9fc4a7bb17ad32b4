/*
 * Static entry point that gates service creation behind a server-side authentication. Static
 * initialization registers a user agent carrying this assembly's file version. The proxy methods
 * switch the shared HTTP transport between no proxy, the IE proxy and manual credentials.
 * Authentication checks its arguments, records the AppId in MelneLinInformations, builds a new
 * factory and asks ProxyAuthenticationService to check the token. Only a successful answer points
 * the shared delegate at the factory. Authentication must therefore succeed before NewServices<T>
 * is called; until then, or after a rejected token, NewServices<T> throws.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using Ox.Framework.Sys;
using Ox.Sys.ModelException;
using Ox.Sys.Network;
using Ox.Sys.OxSecurity;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Framework.Sys.Utils;
using Ox.ProxyApplicationServices.Services;
using Ox.CommonApplicationServices.Contracts;
using Ox.Sys.JalsaLio.Entity.Services;
using Ox.Sys.JalsaLio.Entity;
using Ox.Framework.Sys.Network.HTTPTransport;
using Ox.Framework.Sys.Network.HTTPTransport.Utils;
using System.Reflection;

namespace Ox.ProxyApplicationServices
{
    /// <summary>
    /// Wrapper static class
    /// </summary>
    [DebuggerDisplay("IsAuthentication = {IsAuthentication}")]
    public static class PelmeZaHelpers
    {
        /// <summary>
        /// NewServices&lt;T&gt; always goes through this delegate. A successful Authentication
        /// swaps it to NewService, and a rejected token swaps it back.
        /// </summary>
        static ITCGEventTypeSenderHandle<IApplicationService, Type> _NewServices = NewService_AuthenticationNotCall;
        static bool isAuthentication = false;
        static IFactoryApplicationServices factoryServices;
        /// <summary>
        /// The value is only a marker. Initializing the field runs InitSdK once as part of the
        /// type's static initialization.
        /// </summary>
        static bool init = InitSdK();


        static bool InitSdK()
        {
            HTTPTransportUtils.AddUserAgent(null, "PelmeZa " + StandardAttributeUtils.GetAssemblyFileVersion(typeof(PelmeZaHelpers).Assembly));
            return true;
        }

        /// <summary>
        /// true is authtified
        /// </summary>
        public static bool IsAuthentication
        {
            get
            {
                return isAuthentication;
            }
        }

        static IApplicationService NewService_AuthenticationNotCall(Type type)
        {
            throw new PelmeZaAuthenticationNotCallException();
        }

        static IApplicationService NewService(Type type)
        {
            // The field is declared as IFactoryApplicationServices, but NewServices by type is on
            // IOxFactoryApplicationServices. FactoryProxyApplicationServices implements both, so
            // the cast holds.
            return ((IOxFactoryApplicationServices)factoryServices).NewServices(type);
        }

        static void InnerInitialize()
        {
            // A later Authentication replaces any earlier factory. A rejected token clears the
            // flag but leaves the factory assigned.
            factoryServices = new FactoryProxyApplicationServices();
            // Set as soon as Authentication passes argument checks, before the server answers;
            // it is reset when the server rejects the token.
            isAuthentication = true;
        }
        #region Proxy

        public static void DisableProxySetting()
        {
            HTTPTransportUtils.ProxyType = HTTPProxyType.None;
        }
        /// <summary>
        /// Use proxy
        /// </summary>
        public static void ProxySettingGetIE()
        {
            HTTPTransportUtils.ProxyType = HTTPProxyType.ProxyIE;
        }
        /// <summary>
        /// Use manual proxy
        /// </summary>
        /// <param name="username"></param>
        /// <param name="password"></param>
        /// <param name="address"></param>
        public static void SetProxySetting(string username, string password, string address)
        {
            HTTPTransportUtils.ProxyType = HTTPProxyType.ProxyUser;
            // The mode is set to ProxyUser before the credentials and address are stored.
            HTTPTransportUtils.SetProxy(username, password, address);
        }
        #endregion
        /// <summary>
        /// Authenticate the user
        /// </summary>
        /// <returns>a reference to the proxy identity</returns>
        /// <exception cref="Ox.Framework.ModelException.OxTechnicalException">If Network error</exception>
        /// <exception cref="Ox.Framework.ModelException.OxArgumentNullException">A parameter is null</exception>
        public static IDataResult<IWSIdentity> Authentication(string appID, string token)
        {
            // Vérification d'usage

            appID = STRUtils.Trim(appID);
            // appID is trimmed before this test, so a value made only of spaces is rejected. The
            // token is trimmed only for its test; the untrimmed token goes into the identity.
            if (String.IsNullOrEmpty(appID))
                throw new OxArgumentNullException("appID");
            if (String.IsNullOrEmpty(token != null ? token.Trim() : token))
                throw new OxArgumentNullException("token");
            // appID fills both key and value. This call comes before ProxyAuthenticationService is
            // created, so that service and every later service read the new AppId when they are
            // constructed.
            MelneLinInformations.SetAppId(new KeyValuePair<string, string>(appID, appID));
            // Inner
            InnerInitialize();
            ProxyWSIdentity proxyWSIdentity = new ProxyWSIdentity(token);
            DataResultService<IWSIdentity> result = new DataResultService<IWSIdentity>(proxyWSIdentity);
            using (ProxyAuthenticationService proxyAuth = new ProxyAuthenticationService())
            {
                var UserResult = proxyAuth.Authentication(proxyWSIdentity);
                // Status 600 counts as a failure even when IsError is false.
                if (UserResult.IsError || UserResult.StatusCode == 600)
                {
                    result.SetResult(UserResult);
                    // A code defined in AuthenticationStatusCode is kept as the status; any other
                    // code becomes Unauthorized.
                    if (Enum.IsDefined(typeof(AuthenticationStatusCode), UserResult.StatusCode))
                        proxyWSIdentity.Status = (AuthenticationStatusCode)(UserResult.StatusCode);
                    else
                        proxyWSIdentity.Status = AuthenticationStatusCode.Unauthorized;
                    _NewServices = NewService_AuthenticationNotCall;
                    isAuthentication = false;
                }
                else
                {
                    _NewServices = NewService;
                    // Example reply "12;Shop;1;fr;FR;True;False;mail;978": AccountId 12, SiteName
                    // Shop, LangId 1, IsoLang fr, CountryISOCode FR, IsOpenEntreprise true,
                    // IsAdmin false, Email mail, CurrencyCode 978. A non-numeric id or a
                    // non-boolean flag makes Parse throw.
                    string[] dataUser = STRUtils.StringToArrayString(UserResult.Data, ';');
                    // The first eight fields are required; the ninth is optional.
                    if (dataUser.Length < 8)
                        throw new OxTechnicalException("Incompatible version");
                    proxyWSIdentity.AccountId = Int32.Parse(dataUser[0]);
                    proxyWSIdentity.SiteName = dataUser[1];
                    proxyWSIdentity.LangId = Int32.Parse(dataUser[2]);
                    proxyWSIdentity.IsoLang = dataUser[3];
                    proxyWSIdentity.CountryISOCode = dataUser[4];
                    proxyWSIdentity.IsOpenEntreprise = Boolean.Parse(dataUser[5]);
                    proxyWSIdentity.IsAdmin = Boolean.Parse(dataUser[6]);
                    proxyWSIdentity.Email = dataUser[7];
                    try
                    {
                        proxyWSIdentity.CurrencyCode = Int32.Parse(dataUser[8]);
                    }
                    catch
                    {
                        // With exactly eight fields, or a non-numeric ninth field, the currency
                        // becomes -1 instead of throwing.
                        proxyWSIdentity.CurrencyCode = -1;
                    }
                    proxyWSIdentity.Status = AuthenticationStatusCode.Authorized;
                }
            }
            return result;
        }

        #region IFactoryApplicationServices Members

        /// <summary>
        /// Throws PelmeZaAuthenticationNotCallException until Authentication has succeeded.
        /// </summary>
        public static T NewServices<T>() where T : IApplicationService
        {
            // The delegate returns an IApplicationService for typeof(T), which is cast back to T.
            return (T)_NewServices(typeof(T));
        }
        #endregion
    }
}
