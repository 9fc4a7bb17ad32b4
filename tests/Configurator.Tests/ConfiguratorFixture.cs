using System;
using FenriVia.Configurator.Properties;
using FenriVia.Configurator.Utilities;
using Web.Tests;
using WebApi.Shared;

namespace Configurator.Tests
{
    /// <summary>
    /// A SolnoVio host on 127.0.0.1 and a free port, with the configurator's service settings pointed
    /// at it and logged in as the shipped administrator.
    /// </summary>
    public sealed class ConfiguratorFixture : IDisposable
    {
        public ConfiguratorFixture()
        {
            Host = new SolnoVioHost().Start();
            CServerConfig.Config.ServerEndPoint = "127.0.0.1@" + Host.Port;
            CServerConfig.Config.EnableSSL = false;
            LogIn("webapiadmin");
        }

        /// <summary>
        /// The credentials the configurator sends (its user settings), kept in memory only: the
        /// administrator's password, or another one.
        /// </summary>
        public static void LogIn(string password)
        {
            Settings.Default[RestHelper.WebApiUsernameKey] = "webapiadmin";
            Settings.Default[RestHelper.WebApiPasswordKey] = password;
        }

        public SolnoVioHost Host { get; private set; }

        public void Dispose()
        {
            Host.Dispose();
        }
    }
}

namespace Configurator.Tests
{
    /// <summary>All test classes share one host and the configurator's (static) settings.</summary>
    [Xunit.CollectionDefinition("SolnoVio")]
    public class SolnoVioCollection : Xunit.ICollectionFixture<ConfiguratorFixture>
    {
    }
}
