using System.Runtime.InteropServices;

namespace SolraDex.AlyCE.IO.Environments
{
    /// <summary>
    /// Factory for 'IEnvironmentModel' repository
    /// </summary>
    [ComVisible(true)]
    [Guid("4df1f626-80bd-4f19-a391-ab38281fcb7f")]
    [ClassInterface(ClassInterfaceType.None)]
    public class EnvironmentFactory : IEnvironmentFactory
    {
        /// <summary>
        /// The environments file name
        /// </summary>
        public static string EnvironmentsFileName = "environments.ini";

        /// <summary>
        /// Creates and returns a new 'IEnvironmentModel' repository.
        /// </summary>
        /// <param name="fileName">The XML file name with relative path from AlyCE folder.</param>
        /// <returns>The 'IEnvironmentModel' repository implementation.</returns>
        public IEnvironmentRepository CreateRepository(string fileName = null)
        {
            // A null or empty name falls back to EnvironmentsFileName.
            if (string.IsNullOrEmpty(fileName))
            {
                fileName = EnvironmentsFileName;
            }

            // No root path is passed, so the name is resolved against PathHelper.RootDir.
            return new EnvironmentRepository(fileName);
        }
    }
}
