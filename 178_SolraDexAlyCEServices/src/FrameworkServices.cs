using System;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Common.Diagnostics;
using SolraDex.AlyCE.Common.Messages;
using SolraDex.AlyCE.Common.Session;
using SolraDex.AlyCE.MetaData.DescriptorsProvider;
using SolraDex.AlyCE.Query;
using SolraDex.AlyCE.Shared.Contracts;
using SolraDex.AlyCE.Shared.Diagnostics;
using SolraDex.AlyCE.Shared.IO;

namespace SolraDex.AlyCE.Services
{
    /// <summary>
    /// The framework's service locator. Every property reads the current value on each access
    /// (the session of the calling thread, its data, the message composer of the thread), so
    /// callers never hold a stale copy.
    /// </summary>
    public static class FrameworkServices
    {
        private const string FileSystemAssemblyName = "SolraDex.AlyCE.IO";
        private const string FileSystemClassName = "SolraDex.AlyCE.IO.InternalFileSystem";

        private static readonly ISessionDataProvider SessionDataProvider = new SessionDataProvider();
        private static readonly IDesignProperties Design = new DesignProperties();
        private static readonly Lazy<IFileSystem> InternalFileSystem =
            new Lazy<IFileSystem>(() => (IFileSystem)FactoryBase.CreateInstance(FileSystemAssemblyName, FileSystemClassName));

        /// <summary>
        /// The current server session (null before one is created).
        /// </summary>
        public static ISession Session
        {
            get { return ServerSession.Current; }
        }

        /// <summary>
        /// The current session's data: user, company, chart of accounts, warehouse settings, storage.
        /// </summary>
        public static ISessionDataProvider SessionData
        {
            get { return SessionDataProvider; }
        }

        /// <summary>
        /// The application logger ("SolraDex.Alyante").
        /// </summary>
        public static ILogManager Logger
        {
            get { return CommonLogManager.ApplicationInstance; }
        }

        /// <summary>
        /// The framework logger ("SolraDex.AlyCE").
        /// </summary>
        public static ILogManager FwLogger
        {
            get { return CommonLogManager.FrameworkInstance; }
        }

        /// <summary>
        /// The message composer of the calling thread.
        /// </summary>
        public static IMessageComposerWithCache MessageComposer
        {
            get { return SessionMessageComposer.Current; }
        }

        /// <summary>
        /// The framework file system (SolraDex.AlyCE.IO), created on first use.
        /// </summary>
        public static IFileSystem FileSystem
        {
            get { return InternalFileSystem.Value; }
        }

        /// <summary>
        /// The metadata: biz, entity and property descriptors, range values, saved queries
        /// (SolraDex.AlyCE.MetaData, read from the metadata tables and cached).
        /// </summary>
        public static IDescriptorProvider DescriptorProvider
        {
            get { return MetaData.Descriptors.DescriptorProvider.Instance; }
        }

        /// <summary>
        /// The query manager: loads, saves and runs the query descriptors, with their policies
        /// (SolraDex.AlyCE.Query).
        /// </summary>
        public static IQueryManager QueryManager
        {
            get { return Query.QueryManager.Instance; }
        }

        /// <summary>
        /// Builds the node trees of the query descriptors from the entity metadata.
        /// </summary>
        public static IMetadataInspector MetadataInspector
        {
            get { return MetaDataInspector.Instance; }
        }

        /// <summary>
        /// Whether the code runs inside a designer or generator rather than the program.
        /// </summary>
        public static IDesignProperties DesignProperties
        {
            get { return Design; }
        }
    }
}
