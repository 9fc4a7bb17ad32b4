namespace SolraDex.AlyCE.ProjectGenerator.Services
{
    using CodeGeneration.GenerationOptions;

    using Microsoft.TeamFoundation.VersionControl.Client;

    /// <summary>
    /// Version control system model for generation options
    /// </summary>
    public static class VersionControlOptionExtension
    {
        /// <summary>
        /// Get version specification instance of current application
        /// </summary>
        /// <param name="sourceControlOptions">Source control options</param>
        /// <returns> Version specification</returns>
        public static VersionSpec GetApplicationVersionSpec(this ISourceControlOptions sourceControlOptions)
        {
            // The value named GetApplicationMode is read as a version spec string.
            return GetVersionSpecFromString(sourceControlOptions.GetApplicationMode);
        }

        private static VersionSpec GetVersionSpecFromString(string versionSpec)
        {
            // An empty or missing spec means the latest version.
            if (string.IsNullOrEmpty(versionSpec))
            {
                return VersionSpec.Latest;
            }

            // Parsing a spec that names no user, so a spec that needs a user name may fail here.
            return VersionSpec.ParseSingleSpec(versionSpec, null);
        }

        /// <summary>
        /// Parse version specification
        /// </summary>
        /// <param name="versionSpec">The version specification. </param>
        public static void ParseVersionSpec(string versionSpec)
        {
            // The result is discarded; this only checks the string and throws if it cannot be
            // parsed.
            VersionSpec.ParseSingleSpec(versionSpec, null);
        }
    }
}
