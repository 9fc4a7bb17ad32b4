using System.IO;
using SolraDex.AlyCE.Shared;

namespace SolraDex.AlyCE.ReverseEngineeringFromDB
{
    /// <summary>
    /// Settings which customize the application behavior, 
    /// you can put any non-specific application setting here
    /// </summary>
    public static class ApplicationSettings
    {
        /// <summary>
        /// Every read makes sure GeneratedScripts exists under PathHelper.RootDir and returns the
        /// same fixed file. All data mappers append to this one file.
        /// </summary>
        public static string SqlGenerationPath
        {
            get
            {
                var root = PathHelper.RootDir;
                var scriptDirectry = Path.Combine(root, @"GeneratedScripts");
                if (!Directory.Exists(scriptDirectry)) Directory.CreateDirectory(scriptDirectry);
                return Path.Combine(scriptDirectry, @"GeneratedScripts.sql");
            }
        }
    }
}
