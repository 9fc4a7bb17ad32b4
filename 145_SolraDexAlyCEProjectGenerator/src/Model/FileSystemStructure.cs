using System;
using System.Collections.Generic;
using System.Linq;
using SolraDex.AlyCE.ProjectGenerator.Exceptions;
using SolraDex.AlyCE.ProjectGenerator.IO;
using SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Solutions;

namespace SolraDex.AlyCE.ProjectGenerator.Model
{
    /// <summary>
    /// Default file system structure. The method
    /// <see cref="GetLocationFor"/> will verify if the location of a mapping fragment defined
    /// in <see cref="MappingFragments"/> exists and if not, it will create it.
    /// </summary>
    internal class FileSystemStructure : IFileSystemStructure
    {
        /// <summary>
        /// Holds if a mapping fragment location has been verified if exits on the file system
        /// </summary>
        private readonly Dictionary<SourceType, bool> _verifiedLocations;


        /// <summary>
        /// Throws on a duplicate SourceType in mappingFragments, because each one is added to the
        /// verified table with Add.
        /// </summary>
        public FileSystemStructure(string baseLocation, IEnumerable<ISourceMappingFragment> mappingFragments)
        {
            BaseLocation = baseLocation;

            /* Mapping Framement holds how directories for source type should be layout.
             * It is read from the ProjectGeneratorSettings.associated with a project
             */
            MappingFragments = new HashSet<ISourceMappingFragment>(mappingFragments);

            /* Mapping fragments are dynamic. They hold the location of each type type
             * of source
             * 
             * The files system structure hold the information if the location has been
             * verified or not
             * */
            _verifiedLocations = new Dictionary<SourceType, bool>();
            // Every known source type starts as unverified, so its first GetLocationFor call
            // checks the disk.
            foreach (var mapping in mappingFragments)
            {
                _verifiedLocations.Add(mapping.SourceType, false);
            }
        }


        /// <summary>
        /// Defines the locations for each source type
        /// </summary>
        public IEnumerable<ISourceMappingFragment> MappingFragments { get; private set; }


        /// <summary>
        /// The path of the location where this structure will be created
        /// </summary>
        public string BaseLocation { get; private set; }


        /// <summary>
        /// Returns the absolute folder for a source type, creating it on first use; throws
        /// ArgumentException if no fragment maps that type.
        /// </summary>
        public string GetLocationFor(SourceType sourceType)
        {
            ISourceMappingFragment mapping = MappingFragments.FirstOrDefault(mf => mf.SourceType == sourceType);
            if (mapping == null)
            {
                throw new ArgumentException("Invalid source type " + sourceType, "sourceType");
            }

            string result = mapping.ResolveMapping(this);
            bool existsResult = false;

            // shouldHaveResult tells whether the type is already in the table, so the update below
            // either sets or adds it.
            bool shouldHaveResult = _verifiedLocations.TryGetValue(sourceType, out existsResult);
            if (!existsResult)
            {
                // The existence check and creation run on the resolved fragment value, while the
                // returned path is combined with BaseLocation.
                if (!FileUtils.ExistLocation(result))
                {
                    FileUtils.CreateDir(result);
                }
                // Once a type is marked true, later calls skip the disk check even if the folder
                // is removed afterwards.
                if (shouldHaveResult)
                {
                    _verifiedLocations[sourceType] = true;
                }
                else
                {
                    _verifiedLocations.Add(sourceType, true);
                }
            }
            return FileUtils.GetFullPath(FileUtils.Combine(this.BaseLocation, result));
        }

        /// <summary>
        /// Returns the fragment as configured, without resolving it, creating anything or touching
        /// the verified table.
        /// </summary>
        public string GetRelativeLocationFor(SourceType sourceType)
        {
            ISourceMappingFragment mapping = MappingFragments.FirstOrDefault(mf => mf.SourceType == sourceType);
            if (mapping == null)
            {
                throw new ArgumentException("Invalid source type " + sourceType, "sourceType");
            }
            return mapping.FragmentLocation;
        }

        /// <summary>
        /// Get the paths from this structure whose locations have been verified
        /// </summary>
        /// <returns></returns>
        public virtual IEnumerable<string> GetPaths()
        {
            // The parent of the base comes first, then the base itself, then the fragment folders.
            yield return FileUtils.GetDirectoryName(BaseLocation);
            yield return BaseLocation;

            // Only fragments already made by GetLocationFor are listed; fragments sharing a
            // location, ignoring case, are listed once.
            foreach (ISourceMappingFragment mapping in MappingFragments.Where(LocationExists).Distinct(new SourceMappingFragmentEqualityComparer()))
            {
                yield return FileUtils.GetFullPath(FileUtils.Combine(BaseLocation, mapping.ResolveMapping(this)));
            }
        }

        private bool LocationExists(ISourceMappingFragment mapping)
        {
            bool locationsVerified;
            // Throws MetadataException for a fragment whose source type the table never saw.
            if (!_verifiedLocations.TryGetValue(mapping.SourceType, out locationsVerified))
                throw new MetadataException("Invalid mapping fragment " + mapping.SourceType);

            return locationsVerified;
        }

        /// <summary>
        /// Compares locations ignoring case but hashes them case-sensitively, so equal locations
        /// that differ in case may fall into different hash buckets.
        /// </summary>
        protected class SourceMappingFragmentEqualityComparer : IEqualityComparer<ISourceMappingFragment>
        {
            public bool Equals(ISourceMappingFragment x, ISourceMappingFragment y)
            {
                return x.FragmentLocation.Equals(y.FragmentLocation, StringComparison.OrdinalIgnoreCase);
            }

            public int GetHashCode(ISourceMappingFragment obj)
            {
                return obj.FragmentLocation.GetHashCode();
            }
        }
    }

    /// <summary>
    /// Create a file system that contains the root directory
    /// and all directories defined by the mapping fragments
    /// </summary>
    internal class DataDirectoryStructure : FileSystemStructure
    {
        /// <summary>
        /// Lists every fragment folder whether verified or not, and leaves out the parent of the
        /// base.
        /// </summary>
        public DataDirectoryStructure(string baseLocation, IEnumerable<ISourceMappingFragment> mappingFragments) : base(baseLocation, mappingFragments)
        {
        }

        public override IEnumerable<string> GetPaths()
        {
            yield return this.BaseLocation;

            foreach (ISourceMappingFragment mapping in MappingFragments.Distinct(new SourceMappingFragmentEqualityComparer()))
            {
                // Uses the raw fragment location rather than the resolved mapping.
                yield return FileUtils.GetFullPath(FileUtils.Combine(BaseLocation, mapping.FragmentLocation));
            }
        }
    }
}
