/*
 * File system layout rooted at a base location; it gives a location and a relative location for
 * each source type, its mapping fragments and every path.
 */
namespace SolraDex.AlyCE.ProjectGenerator.Model
{
    using System.Collections.Generic;
    using SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Solutions;

    public interface IFileSystemStructure
    {
        string BaseLocation { get; }
        IEnumerable<ISourceMappingFragment> MappingFragments { get; }
        string GetLocationFor(SourceType sourceType);
        string GetRelativeLocationFor(SourceType sourceType);
        IEnumerable<string> GetPaths(); 
    }
}
