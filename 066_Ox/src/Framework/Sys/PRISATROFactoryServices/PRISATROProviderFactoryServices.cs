// Written from the callers in this part (the original file is missing): the entry point to the
// SOA environment, which creates the services named in its configuration.
using System;
using Ox.Framework.Sys.PRISATROFactoryServices.Classes;
using Ox.Framework.Sys.PRISATROFactoryServices.Interfaces;

namespace Ox.Framework.Sys.PRISATROFactoryServices
{
    public static class PRISATROProviderFactoryServices
    {
        private static readonly object syncRoot = new object();
        private static IITCRefSyncSOAEnvironnement environnement;

        public static bool IsInit
        {
            get { return environnement != null; }
        }

        /// <summary>Builds the SOA environment from its configuration: its factories and services.</summary>
        public static void Init(IITCInfosSOAEnvironnement infos)
        {
            if (infos == null)
                throw new PRISATROArgNullException("infos");
            lock (syncRoot)
            {
                SOAEnvironnement soa = new SOAEnvironnement();
                soa.Init(null, infos);
                environnement = soa;
            }
        }

        /// <summary>A new instance of the service of this name.</summary>
        public static object Service(string name)
        {
            IITCRefSyncSOAEnvironnement env = environnement;
            if (env == null)
                throw new Ox.Framework.Sys.PRISATRODiagnostics.PRISATROEnvironmentNotinitializedException("The SOA environment is not initialized");
            return env.NewSOAService(name);
        }
    }
}
