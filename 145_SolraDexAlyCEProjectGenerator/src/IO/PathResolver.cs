/*
 * Builds folder layouts for generated projects from configuration settings. Each public method
 * computes a base folder and a list of source mapping fragments whose locations are relative to
 * it, and returns them as an IFileSystemStructure. Component and service bases sit under the
 * configured component output folder, and the data context base sits in the system temp folder.
 * The private helpers replace a fragment with one that points, by relative path, into the
 * component's server project.
 */
using System.Collections.Generic;
using System.IO;
using System.Linq;
using SolraDex.AlyCE.ProjectGenerator.Config;
using SolraDex.AlyCE.ProjectGenerator.Extension;
using SolraDex.AlyCE.ProjectGenerator.Model;
using SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Solutions;
using SolraDex.AlyCE.ProjectGenerator.Model.Dependency;
using SolraDex.AlyCE.ProjectGenerator.Utils;

namespace SolraDex.AlyCE.ProjectGenerator.IO
{
    /// <summary>
    /// Class to resolve directory to generate in function of user definition.
    /// </summary>
    internal class PathResolver
    {
        /// <summary>
        /// Get the component directory resolved from user definition in configuration file.
        /// </summary>
        public static IFileSystemStructure GetAppDirectoryStructureForComponent(ComponentNode component, ProjectType bizType)
        {
            Check.NotNull(component);

            // Stays empty for any project type other than Server and WebApi, so such a structure
            // has only its base folder.
            var mappingFragments = new List<ISourceMappingFragment>();

            // The base is OutputDir/GroupName/ComponentName/<type location>/<assembly name for the
            // type>, so the Server and WebApi projects of one component land in sibling folders.
            var location = FileUtils.Combine(ApplicationOptions.GetPath(ApplicationOptions.Component.OutputDir),
                component.GroupName, 
                component.ComponentName, 
                bizType.ToLocationString(),
                component.GetAssemblyName(bizType));
            
            // add all server directory if server is selected
            if (bizType == ProjectType.Server)
            {
                // manage server specific structure
                foreach (var str in ApplicationOptions.Component.ServerProjectSetting.Structure)
                {
                    mappingFragments.Add(new SourceMappingFragment(str.Type, str.Location));
                }
            }

            // add all api directory if api is selected
            else if (bizType == ProjectType.WebApi)
            {
                foreach (var str in ApplicationOptions.Component.WebApiProjectSetting.Structure)
                {
                    mappingFragments.Add(new SourceMappingFragment(str.Type, str.Location));
                }
            }
           
            // build url for the entire application
            return new FileSystemStructure(location, mappingFragments);
        }

        /// <summary>
        /// Replaces the fragment of findSourceType, if present, with a wrapping fragment that keeps
        /// its own folder but links to the server project folder of wrappedSourceType, or of
        /// findSourceType when none is given.
        /// </summary>
        private static void WrapMappingFragment(ICollection<ISourceMappingFragment> mappingFragments, ComponentNode component, string sourceLocation, SourceType findSourceType, SourceType? wrappedSourceType = null)
        {
            // SingleOrDefault throws if two fragments share this type; with none, the collection
            // is left unchanged.
            var currentSource = mappingFragments.SingleOrDefault(mf => mf.SourceType == findSourceType);
            if (currentSource != null)
            {
                var linkedSource = GetLinkedSourceMappingFragment(component, sourceLocation, wrappedSourceType ?? findSourceType);
                // The replacement is appended, so the wrapped fragment moves to the end of the
                // collection.
                mappingFragments.Remove(currentSource);
                mappingFragments.Add(new WrappingSourceMappingFragment(linkedSource, findSourceType, currentSource.FragmentLocation));
            }
        }

        private static ISourceMappingFragment GetLinkedSourceMappingFragment(ComponentNode component, string sourceLocation, SourceType serverSourceType)
        {
            // First throws when the server structure configuration has no entry of this type.
            var sourceServerLocation = ApplicationOptions.Component.ServerProjectSetting.Structure.First(str => str.Type == serverSourceType);
            var sourceHandlersLocation = FileUtils.Combine(ApplicationOptions.GetPath(ApplicationOptions.Component.OutputDir),
                component.GroupName, 
                component.ComponentName,
                ProjectType.Server.ToLocationString(),
                component.GetAssemblyName(ProjectType.Server), 
                sourceServerLocation.Location);

            if (!FileUtils.ExistLocation(sourceLocation))
                FileUtils.CreateDir(sourceLocation);

            // The stored location is the path from sourceLocation to the server folder rather than
            // an absolute path, so the link still holds if the whole output tree is moved.
            return new SourceMappingFragment(serverSourceType, FileUtils.GetRelativePath(sourceLocation, sourceHandlersLocation));
        }

        public static IFileSystemStructure GetAppDirectoryStructureForContext()
        {
            // Plain concatenation relies on GetTempPath ending with a separator, giving
            // <temp>ProjectName.
            var location = Path.GetTempPath() + ApplicationOptions.Edmx.EdmxSettings.ProjectName;

            // The single EDMX fragment repeats the project name, so relative to the base it names
            // a subfolder of the same name.
            return new DataDirectoryStructure(location, 
                new[] { new SourceMappingFragment(SourceType.EDMX, ApplicationOptions.Edmx.EdmxSettings.ProjectName) });
        }

        /// <summary>
        /// Get the service directory resolved from user definition in configuration file.
        /// </summary>
        public static IFileSystemStructure GetAppDirectoryStructureForService(ProjectType bizType, string projectName)
        {
            // A null or empty project name raises ArgumentNullException before any path is built.
            Check.ThrowIf<System.ArgumentNullException>(string.IsNullOrEmpty(projectName), "projectName");

            var mappingFragments = new List<ISourceMappingFragment>();

            // The service base is OutputDir/<type location>/<projectName>, with no group or
            // component level.
            var location = FileUtils.Combine(ApplicationOptions.GetPath(ApplicationOptions.Component.OutputDir),
                bizType.ToLocationString(), projectName);

            // Fragments come from the WebApi structure whatever bizType is passed.
            foreach (var str in ApplicationOptions.Component.WebApiProjectSetting.Structure)
            {
                mappingFragments.Add(new SourceMappingFragment(str.Type, str.Location));
            }

            // build url for the entire application
            return new FileSystemStructure(location, mappingFragments);
        }
    }
}
