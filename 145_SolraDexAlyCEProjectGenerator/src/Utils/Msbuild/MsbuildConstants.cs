/*
 * Internal string constants for MSBuild names: the Platform and Configuration properties,
 * reference and import item names, reference metadata, and build item types such as Compile and
 * EmbeddedResource.
 */
namespace SolraDex.AlyCE.ProjectGenerator.Utils.Msbuild
{
    internal static class MsbuildConstants
    {
        public const string Platform = "Platform";

        public const string Configuration = "Configuration";

        public const string Reference = "Reference";

        public const string ComReference = "COMReference";

        /// <summary>
        /// The value is plural, WebReferences, unlike the constant's name.
        /// </summary>
        public const string WebReference = "WebReferences";

        public const string WebReferenceUrl = "WebReferenceUrl";

        public const string Import = "Import";

        public const string ProjetcReference = "ProjectReference";

        public const string ProjectTypeGuids = "ProjectTypeGuids";

        /// <summary>
        /// In MSBuild, Private and HintPath are metadata names on Reference items.
        /// </summary>
        public const string Private = "Private";

        public const string HintPath = "HintPath";

        public const string TargetPath = "TargetPath";

        public const string AssemblyName = "AssemblyName";

        public const string None = "None";

        public const string Compile = "Compile";


        public const string EntityDeploy = "EntityDeploy";

        public const string EmbeddedResource = "EmbeddedResource";


    }
}
