using System;
using System.IO;

using SolraDex.AlyCE.IoC.Utils;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.Shared.Diagnostics;


namespace SolraDex.AlyCE.IoC.Utils
{
  /// <summary>
  /// Turns a library short name into the single implementation of an interface found in RootDir.
  /// </summary>
  public static class Loader
  {
    private static readonly ILogManager Logger = FrameworkServices.FwLogger;


    /// <summary>
    /// Factory method to create an instance based on a assembly name 
    /// a. Load the assembly found in the root directory 
    /// b. Get all exported types in that Assembly 
    /// c. Filter out all types that a. are assignable to <typeparamref name="T"/> and 
    /// b. Is a class and c. not abstract 
    /// d. Instantiate the single type found and return that instance 
    /// </summary>
    /// <typeparam name="T">Type of the directly referenced instance</typeparam>
    /// <param name="assemblyName">Assembly short name (without extension) included as a reference</param>
    /// <returns>Instance of type <see cref="T"/></returns>
    public static T CreateInstance<T>(string assemblyName)
      where T : class
    {
      // These argument, folder and file checks throw to the caller. Past them, every failure
      // yields null.
      if (string.IsNullOrEmpty(assemblyName))
        throw new ArgumentNullException("assemblyName");

      if (!typeof (T).IsInterface)
        throw new ArgumentException("interface expected as generic 'T' param");

      string rootDir = PathHelper.RootDir;
      if (!Directory.Exists(rootDir)) 
        throw new DirectoryNotFoundException(string.Format("directory not found: {0}", rootDir));

      string file1 = string.Format("{0}.dll", assemblyName);
      string file2 = Path.Combine(rootDir, file1);
      if (!File.Exists(file2)) 
        throw new FileNotFoundException(string.Format("expected file '{1}' not found in path '{0}'", rootDir, file1), file1);

      try
      {
        T instance;
        // The returned domain is ignored. The instance is null whenever no single implementation
        // was created, because Start and LoadServices already swallow their failures.
        RemoteProxy.Start(file2, out instance);
        return instance;
      }
      catch (Exception e)
      {
        if (Logger.IsErrorEnabled())
        {
          Logger.Error("HosterLoader Create error");
          Logger.Error(e);
        }

        return default(T);
      }
    }
  }
}
