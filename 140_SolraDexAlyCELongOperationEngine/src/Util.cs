using System;
using System.IO;

namespace SolraDex.AlyCE.LongOperationEngine
{
    /// <summary>
    /// Working folders of the long operations, under the application data folder (outputs) and
    /// the temporary folder (previews).
    /// </summary>
    public static class Util
    {
        private const string LongOperationsFolder = "SolraDex.AlyCE.LongOperations";

        public static string AppDataLongOperationFolder(string subFolder)
        {
            return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), LongOperationsFolder, subFolder ?? string.Empty);
        }

        public static string AppDataLongOperationTempFolder(string subFolder)
        {
            return Path.Combine(Path.GetTempPath(), LongOperationsFolder, subFolder ?? string.Empty);
        }

        /// <summary>
        /// Creates the folder when missing; false when it cannot be created or reached.
        /// </summary>
        public static bool VerifyPath(string path)
        {
            try
            {
                return Directory.CreateDirectory(path).Exists;
            }
            catch (Exception)
            {
                return false;
            }
        }
    }
}
