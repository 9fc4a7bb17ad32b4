using System.Diagnostics;
using SolraDex.AlyCE.ProjectGenerator.IO;

namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Solutions
{
    /// <summary>
    ///     Represents a fragment of source mapping path.
    /// </summary>
    [DebuggerDisplay("{SourceType}, Location -> {FragmentLocation}")]
    public sealed class SourceMappingFragment : ISourceMappingFragment
    {
        /// <summary>
        /// Both fields are readonly, so a fragment cannot change after construction.
        /// </summary>
        private readonly SourceType _sourceType;
        private readonly string _fragmentLocation;

        /// <summary>
        ///     Constructor.
        /// </summary>
        /// <param name="sourceType">Type of source to locate.</param>
        /// <param name="fragmentLocation">Relative Location path to file system base location.</param>
        public SourceMappingFragment(SourceType sourceType, string fragmentLocation)
        {
            _sourceType = sourceType;
            _fragmentLocation = fragmentLocation;
        }

        /// <summary>
        ///     Type of source to locate.
        /// </summary>
        public SourceType SourceType
        {
            get { return _sourceType; }
        }

        /// <summary>
        ///     Relative Location path to file system base location.
        /// </summary>
        public string FragmentLocation
        {
            get { return _fragmentLocation; }
        }

        /// <summary>
        ///     Maps relative <see cref="FragmentLocation" /> to physical file system.
        /// </summary>
        /// <param name="fileSystem"></param>
        /// <returns></returns>
        public string ResolveMapping(IFileSystemStructure fileSystem)
        {
            // The path is always relative to the base location of the file system passed in, so
            // the same fragment resolves differently for different structures.
            return FileUtils.Combine(fileSystem.BaseLocation, FragmentLocation);
        }
    }
}
