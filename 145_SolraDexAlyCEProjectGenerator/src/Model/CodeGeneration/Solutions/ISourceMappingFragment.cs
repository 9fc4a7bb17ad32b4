/*
 * Maps one source type to a location, which is resolved against a given file system structure.
 */
namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Solutions
{
    public interface ISourceMappingFragment
    {
        SourceType SourceType { get; }
        string FragmentLocation { get; }
        string ResolveMapping(IFileSystemStructure fileSystem);
    }
}
