/*
 * Scans the application root directory for files matching a pattern and lets each matching
 * assembly register its own services. Files are filtered in order: names containing 'test' are
 * dropped, then non-.dll files, then any file the caller's predicate rejects. Each remaining file
 * is handed to Loader, which returns that assembly's single IIoCRegistration or null. A found
 * registration is then run against the shared IoCContainer.Instance.
 */
using System;
using System.Diagnostics;
using System.IO;

using SolraDex.AlyCE.IoC.Utils;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.Shared.Diagnostics;
using SolraDex.AlyCE.Shared.IoC;

namespace SolraDex.AlyCE.IoC
{
  public static class IoCHelper
  {
    private static readonly ILogManager Logger = FrameworkServices.FwLogger;
    private static readonly Predicate<FileInfo> DefaultPredicate = (file) => true;
    private const string DefaultSearchPattern = @"*.dll";

    /// <summary>
    /// Uses the '*.dll' pattern and a predicate that accepts every file.
    /// </summary>
    public static void RegisterIoC()
    {
      RegisterIoC(DefaultSearchPattern);
    }

    public static void RegisterIoC(string searchPattern)
    {
      RegisterIoC(searchPattern, DefaultPredicate);
    }

    /// <summary>
    /// An empty pattern or a null predicate throws before any file is read.
    /// </summary>
    public static void RegisterIoC(string searchPattern, Predicate<FileInfo> predicate)
    {
      if (string.IsNullOrEmpty(searchPattern))
        throw new ArgumentNullException("searchPattern");

      if (predicate == null)
        throw new ArgumentNullException("predicate");

      var sw = Stopwatch.StartNew();
      IIoCContainer container = IoCContainer.Instance;

      string rootDir = PathHelper.RootDir;

      if (Logger.IsDebugEnabled())
        Logger.Debug("RegisterIoC: rootdir='{0}', searchPattern='{1}'", 
        rootDir, searchPattern);

      var dir = new DirectoryInfo(rootDir);
      // GetFiles searches only the top level of the root directory, not its subfolders.
      foreach (var file in dir.GetFiles(searchPattern))
      {
        // The 'test' check looks at the file name only, so the folder path does not matter. The
        // '.dll' check is still needed because callers may pass any pattern, and a three-letter
        // extension in GetFiles also matches longer ones.
        string fileName = file.FullName;

        // skip filenames named as 'xxtestxx.dll' (many test libs!!)
        if (file.Name.IndexOf(@"test", StringComparison.InvariantCultureIgnoreCase) > -1)
        {
          // For example 'Contest.Core.dll' is skipped as well, because any 'test' substring in the
          // name matches, in any letter case.
          if (Logger.IsTraceEnabled())
            Logger.Trace("RegisterIoC: file '{0}' excluded => match = '*test*'", fileName );
          continue;
        }

        // usually hosting and windows apps
        if (!fileName.EndsWith(".dll", StringComparison.OrdinalIgnoreCase))
        {
          if (Logger.IsTraceEnabled())
            Logger.Trace("RegisterIoC: file '{0}' excluded => match != '*.dll'", fileName );
          continue;
        }

        // extensibility
        if (!predicate.Invoke(file))
        {
          if (Logger.IsTraceEnabled())
            Logger.Trace("RegisterIoC: file '{0}' excluded => match != predicate", fileName );
          continue;
        }

        // Only the short name is passed on; Loader rebuilds '<name>.dll' under the same root
        // directory and yields null when no single implementation could be loaded and created.
        string assemblyName = Path.GetFileNameWithoutExtension(fileName);
        IIoCRegistration registration = 
          Loader.CreateInstance<IIoCRegistration>(assemblyName);
          
        if (registration == null)
        {
          if (Logger.IsWarnEnabled())
            Logger.Warn("RegisterIoC: 'IIoCRegistration' instance not found in '{0}'", assemblyName);
          continue;
        }

        // Each assembly adds its own mappings to the shared container, in the order the files were
        // enumerated.
        registration.Register(container);
      } // for

      // The elapsed time covers enumeration, loading and every registration.
      sw.Stop();
      if (Logger.IsDebugEnabled())
        Logger.Debug("RegisterIoC: IoC registration completed: '{0}'", sw.Elapsed);
    }
  }
}
