/*
 * Sets up the static AutoMapper configuration once, from files in the application root directory
 * that match a search pattern and pass a filter. If the static mapper already exists, Configure
 * only logs a warning and returns. Otherwise, inside Mapper.Initialize, it sets global rules and
 * loads an IAutoMapperRegistration from each accepted file to add its maps. It then logs the
 * elapsed time and validates the whole configuration, so an unmapped destination member in any
 * registration makes Configure throw.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using AutoMapper;
using AutoMapper.Configuration;
using SolraDex.AlyCE.IoC;
using SolraDex.AlyCE.IoC.Utils;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.AlyCE.Services.Common.Helpers
{
    public static class AutoMapperHelper
    {
        public const string IgnoreExtensionData = "ExtensionData";
        public const string IgnoreState = "State";
        public const string IgnoreJobName = "JobName";
        public const string IgnoreJobType = "JobType";
        public const string IgnoreParent = "Parent";

        private static readonly ILogManager Logger = FrameworkServices.FwLogger;

        public static void Configure(string searchPattern, Predicate<FileInfo> predicate)
        {
            if (String.IsNullOrEmpty(searchPattern)) throw new ArgumentNullException("searchPattern");
            if (predicate == null) throw new ArgumentNullException("predicate");

            try
            {
                // Reading Mapper.Instance before initialization throws InvalidOperationException,
                // and the empty catch below treats that as not yet configured, falling through to
                // Initialize.
                var mapper = Mapper.Instance;
                if (mapper != null)
                {
                    if (Logger.IsWarnEnabled()) Logger.Warn("AutoMapper initialization called more than once: ignored");

                    return;
                }
            }
            catch (InvalidOperationException)
            {
            }

            Mapper.Initialize(config =>
            {
                // Only properties whose getter is public or internal are mapped; protected and
                // private getters are skipped.
                config.ShouldMapProperty = p => (p.GetMethod.IsPublic || p.GetMethod.IsAssembly);
                // AutoMapper matches these names as prefixes, so each one also skips longer member
                // names that start with it, in every map.
                config.AddGlobalIgnore(IgnoreExtensionData);
                config.AddGlobalIgnore(IgnoreState);
                config.AddGlobalIgnore(IgnoreJobName);
                config.AddGlobalIgnore(IgnoreJobType);
                config.AddGlobalIgnore(IgnoreParent);
                config.AddGlobalIgnore("Verticale");

                Stopwatch watch = Stopwatch.StartNew();

                string rootDir = PathHelper.RootDir;
                Debug.Assert(rootDir != null, "rootdir != null");

                if (Logger.IsDebugEnabled()) Logger.Debug("AutoMapperHelper: rootdir='{0}', searchPattern='{1}'", rootDir, searchPattern);

                var dir = new DirectoryInfo(rootDir);
                // GetFiles looks only in the root directory itself; each file name without its
                // extension is passed to the loader as the assembly name.
                var files = dir.GetFiles(searchPattern);

                Array.ForEach(files, file =>
                {
                    if (!predicate(file))
                    {
                        if (Logger.IsTraceEnabled()) Logger.Trace("AutoMapperHelper: file '{0}' excluded: match 'predicate'", file.Name);
                    }
                    else
                    {
                        string filePath = file.FullName;
                        string assemblyName = Path.GetFileNameWithoutExtension(filePath);

                        IAutoMapperRegistration instance = Loader.CreateInstance<IAutoMapperRegistration>(assemblyName);
                        if (instance == null)
                        {
                            if (Logger.IsWarnEnabled()) Logger.Warn("AutoMapperHelper: 'IAutoMapperRegistration' instance not found in '{0}'", assemblyName);
                        }
                        else
                        {
                            IEnumerable<ITypeMapConfiguration> configs = instance.AddProfiles(config);

                            // ToList forces a lazily produced sequence to run now, so its maps are
                            // added inside this callback; the list itself is discarded.
                            configs.ToList();
                        }
                    }
                });

                watch.Stop();

                if (Logger.IsInfoEnabled()) Logger.Info("AutoMapperHelper: configuration completed: '{0}'", watch.Elapsed);
            });

            // Throws if any configured map leaves a destination member unmapped, so a faulty
            // registration makes Configure fail here.
            Mapper.AssertConfigurationIsValid();
        }
    }
}
