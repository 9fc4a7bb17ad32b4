/*
 * Looks up the IAppConfigInfo extensions registered for ISession and adds each one to the current
 * server session through SessionProviderManager. They are added in the order the provider returns
 * them, which the repository query sorts by Priority from highest to lowest. The whole run and
 * each single addition are timed for the debug and info logs. If an addition throws, the loop
 * stops, the remaining extensions are not added and the total time is not logged.
 */
namespace SolraDex.AlyCE.Extension.MetaData.Configurations
{
    using System.Diagnostics;
    using Common;
    using Common.Authentication;
    using Common.Configuration;

    /// <summary>
    /// Carica e inizializza tutti i <see cref="IAppConfigInfo"/> presenti come estensioni di <see cref="ISession"/>
    /// </summary>
    public class SessionPluginsAppConfigInfo : AppConfigInfo
    {
        /// <summary>
        /// Config info id
        /// </summary>
        public const string ConfigInfoIdKey = "SessionPluginsAppConfigInfo";

        /// <summary>
        /// Le istanze deve avere un id a runtime
        /// </summary>
        public override string ConfigInfoId
        {
            get { return ConfigInfoIdKey; }
        }

        /// <summary>
        /// Initializes this instance.
        /// </summary>
        public override void Init()
        {
            if (Logger.IsDebugEnabled())
            {
                Logger.Debug("SessionPluginsAppConfigInfo initialization started");
            }

            // The session is read once before the loop, so every extension is added to the same
            // session.
            var session = ServerSession.Current;

            var total_watch = Stopwatch.StartNew();
            var single_watch = new Stopwatch();

            var provider = new ExtensionDescriptorProvider();

            // The provider already returns an empty array in place of null; the ?? fallback also
            // keeps the loop from failing if it ever gets null.
            var extensions = provider.FindSessionExtensions() ?? new ExtensionDescriptor[0];
            foreach (var extension in extensions)
            {
                var activationInfo = extension.ActivationInfo;

                if (Logger.IsDebugEnabled())
                {
                    Logger.Debug("SessionProviderManager: adding AppConfigInfo '{0}'", activationInfo);
                }

                single_watch.Start();

                SessionProviderManager.AddAppConfigInfo(session, activationInfo);

                single_watch.Stop();

                if (Logger.IsDebugEnabled())
                {
                    Logger.Debug("SessionProviderManager; AppConfigInfo '{0}' added in '{1}'", activationInfo, single_watch.Elapsed);
                }

                // Start after Stop carries on from the previous total. Without Reset, an extension
                // taking 3 ms after one taking 2 ms would be logged as 5 ms.
                single_watch.Reset();
            }

            total_watch.Stop();

            if (Logger.IsInfoEnabled())
            {
                Logger.Info("SessionPluginsAppConfigInfo; initialization terminated => Elapsed '{0}'", total_watch.Elapsed);
            }
        }
    }
}
