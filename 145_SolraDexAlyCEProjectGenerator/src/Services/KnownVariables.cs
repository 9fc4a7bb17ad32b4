/*
 * Names of known variables for the server paths and folders of the application and the
 * infrastructure; each constant's value equals its own name.
 */
namespace SolraDex.AlyCE.ProjectGenerator.Services
{
    public static class KnownVariables
    {
        public const string ApplicationServerPath = "ApplicationServerPath";
        public const string InfrastructureServerPath = "InfrastructureServerPath";
        public const string ApplicationFolder = "ApplicationFolder";
        public const string InfrastructureFolder = "InfrastructureFolder";
    }
}
