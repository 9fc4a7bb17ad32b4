/*
 * Shared constants: the default source file extension without a leading dot, a dotted
 * embedded-assemblies prefix and three key names.
 */
namespace SolraDex.AlyCE.ProjectGenerator.Config
{
    public static class ApplicationConstants
    {
        public const string DefaultSourceExtension = "cs";
        public const string StartTime = "StartTime";
        public const string EmbeddedAssembliesPath =
            "SolraDex.AlyCE.ProjectGenerator.EmbeddedAssemblies";

        public const string TestSuite = "TestSuite";
        public const string CandidateProjects = "CandidateProjects";
    }
}
