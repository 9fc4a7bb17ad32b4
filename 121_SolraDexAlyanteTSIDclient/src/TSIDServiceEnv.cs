/*
 * Holds per-process environment values created once through Singleton<Env>: a log folder under the
 * user profile, the log file path, the directory of this assembly and a default configuration.
 * Env.Instance and LServiceEnv.Instance both return that same object.
 */
using System;
using System.IO;
using System.Xml.Serialization;
using System.Reflection;

namespace SolraDex.Alyante.TSIDclient
{
   public class LServiceEnv : Singleton<Env>
   {
   }

   public class Env
   {
      public static Env Instance => Singleton<Env>.Instance;

      public WcfSLibConfiguration Configuration { get; private set; }
      public string InstallationDirectory { get; private set; }
      public string ServiceLogFullName { get; private set; }
      public string LogFolder { get; private set; }

      public Env()
      {
         LogFolder = Path.Combine(
            Environment.GetFolderPath(Environment.SpecialFolder.UserProfile),"logTSID");
         
         InstallationDirectory = GetInstallationDirectory();
         ServiceLogFullName = Path.Combine(LogFolder, "tsid.log");
         Configuration = new WcfSLibConfiguration();
      }

      private static string GetInstallationDirectory()
      {
         // CodeBase is a file URI and UriBuilder.Path keeps percent escapes, so UnescapeDataString
         // turns %20 back into a space before the directory is taken.
         UriBuilder uri = new UriBuilder(Assembly.GetExecutingAssembly().CodeBase);
         string path = Uri.UnescapeDataString(uri.Path);
         return Path.GetDirectoryName(path);
      }
   }
}
