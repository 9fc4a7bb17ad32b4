using System.Diagnostics;
using SolraDex.AlyCE.ProjectGenerator.IO;
using SolraDex.AlyCE.ProjectGenerator.Utils;

namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Solutions
{
    /// <summary>
    ///     Represents a fragment of source mapping path.
    /// </summary>
    [DebuggerDisplay("{SourceType}, Location -> {FragmentLocation}")]
    public sealed class WrappingSourceMappingFragment : ISourceMappingFragment
    {
        private readonly ISourceMappingFragment _wrappedFragment;
        private readonly SourceType _sourceType;
        private readonly string _fragmentLocation;

        /// <summary>
        ///     Constructor.
        /// </summary>
        /// <param name="wrappedFragment">Wrapped Fragment.</param>
        /// <param name="sourceType">Type of source to locate.</param>
        /// <param name="fragmentLocation">Relative Location path to file system base location.</param>
        public WrappingSourceMappingFragment(ISourceMappingFragment wrappedFragment, SourceType sourceType, string fragmentLocation)
        {
            // The wrapped fragment is required because ResolveMapping delegates to it; sourceType
            // and fragmentLocation are not checked.
            Check.NotNull(wrappedFragment);

            _wrappedFragment = wrappedFragment;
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
            // Resolution ignores this fragment's own FragmentLocation and SourceType and returns
            // whatever the wrapped fragment resolves to.
            return _wrappedFragment.ResolveMapping(fileSystem);
        }
    }
}
