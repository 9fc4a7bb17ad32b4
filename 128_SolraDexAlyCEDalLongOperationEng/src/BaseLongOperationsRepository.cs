/*
 * Gives long-operation repositories a shared framework logger and a way to open database
 * connections through a StaticConnectionProvider built from the fixed connection string name.
 */
namespace SolraDex.AlyCE.Dal.LongOperationEngine
{
    using System;
    using System.Data.Common;
    using SolraDex.AlyCE.Common.Authentication;
    using SolraDex.AlyCE.Common.Diagnostics;
    using SolraDex.AlyCE.Shared.Diagnostics;

    internal abstract class BaseLongOperationsRepository
    {
        /// <summary>
        /// The logger
        /// </summary>
        protected static readonly ILogManager Logger = CommonLogManager.FrameworkInstance;

        internal const string ConnectionStringName = "LongOperations_Repository";

        protected static DbConnection CreateConnection()
        {
            if (String.IsNullOrEmpty(ConnectionStringName))
            {
                throw new InvalidOperationException("Invalid session: ConnectionStringName null");
            }

            StaticConnectionProvider connectionProvider = new StaticConnectionProvider(ConnectionStringName);
            // The provider has to create its connection before its Connection property is read, so
            // this call must come first; the connection is then returned to the caller.
            connectionProvider.CreateConnection(null);
            return connectionProvider.Connection;
        }
    }
}
