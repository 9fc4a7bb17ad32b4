/*
 * Holds the settings for generating an Entity Framework model: model name, database provider and
 * manifest, framework version, and an options object that the constructor creates so that Options
 * starts non-null.
 */
using SolraDex.AlyCE.EdmxGenerator;

namespace SolraDex.AlyCE.ProjectGenerator
{
	public class EdmxInfo
	{
		public EdmxInfo()
		{
			Options = new EdmxOptions();
            
		}

		public string ModelName { get; set; }
		public string DbProvider { get; set; }
		public string ProviderManifest { get; set; }
        public EntityFrameworkVersion Version { get; set; }
		public EdmxOptions Options { get; set; }
	}

	/// <summary>
	/// All flags start false and both enum properties start at their default value until they are
	/// set.
	/// </summary>
	public class EdmxOptions
	{
		public bool LazyLoadingEnabled { get; set; }
        public bool EnablePluralization { get; set; }
        public bool ValidateOnBuild { get; set; }
        public MetadataArtifactProcessing MetadataArtifactProcessing { get; set; }
        public CodeGenerationStrategy CodeGenerationStrategy { get; set; }
	}
}
