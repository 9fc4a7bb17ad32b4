/*
 * Builds the in-memory solution description for a generated component and post-processes the
 * resulting MSBuild project files. GetSolutionInfo picks configurations, platforms and reference
 * lists from the application settings according to the project type, then assembles the main
 * library, an extra Biz library for Server components or a DTO library for WebApi components, and
 * a unit test project that references them. The ParseProject hook reopens each written project
 * file, stamps platform, configuration and hint paths, then either merges it with the previous
 * project or saves it.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using Microsoft.Build.Evaluation;
using SolraDex.AlyCE.ProjectGenerator.CodeGeneration.Bucket;
using SolraDex.AlyCE.ProjectGenerator.CodeGeneration.Solution.Base;
using SolraDex.AlyCE.ProjectGenerator.Config;
using SolraDex.AlyCE.ProjectGenerator.Extension;
using SolraDex.AlyCE.ProjectGenerator.IO;
using SolraDex.AlyCE.ProjectGenerator.Model;
using SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Solutions;
using SolraDex.AlyCE.ProjectGenerator.Utils.Msbuild;

namespace SolraDex.AlyCE.ProjectGenerator.CodeGeneration.Solution
{
    // ReSharper disable once InconsistentNaming
    internal class ComponentsSolutionGenerator : BaseSolutionGenerator
    {
        /// <summary>
        /// Hands ParseProjectMethod to the base class as the delegate used for project files.
        /// </summary>
        protected override BaseSolutionGenerator.ParseProjectDelegate ParseProject
        {
            get { return ParseProjectMethod; }
        }

        protected override SolutionInfo GetSolutionInfo(IFileSystemStructure fileSystemStructure, ProjectType projectType, SolutionGenParameter parameters)
        {
            SolutionInfo solution = new SolutionInfo();
            // The solution sits in the parent directory of the structure's base location.
            solution.Location = FileUtils.GetDirectoryName(fileSystemStructure.BaseLocation);
            string solutionName = GetSolutionName(parameters.SolutionName, projectType);
            
            solution.Name = solutionName;
            ProjectConfigurationCollection configurations = null;
            ProjectPlatformCollection platforms = null;
            // Only WebApi and Server supply configuration and platform lists; the loops below
            // enumerate whichever pair was chosen here.
            if (projectType == ProjectType.WebApi)
            {
                configurations = ApplicationOptions.Component.WebApiProjectSetting.ProjectConfigurations;
                platforms = ApplicationOptions.Component.WebApiProjectSetting.Platforms;
            }
            else if (projectType == ProjectType.Server)
            {
                configurations = ApplicationOptions.Component.ServerProjectSetting.ProjectConfigurations;
                platforms = ApplicationOptions.Component.ServerProjectSetting.Platforms;
            }

            foreach (ProjectConfigurationElement configurationElement in configurations)
            {
                solution.Configurations.Add(new SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Solutions.Configuration { Name = configurationElement.Name });
            }

            foreach (PlatformElement platformElement in platforms)
            {
                solution.Platforms.Add(new SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Solutions.Platfrom { Type = platformElement.Type });
            }

            // The main component library; the Biz, DTO and test projects below copy its
            // configurations and target directory.
            var prj = new ProjectInfo();
            prj.SolutionInfo = solution;
            prj.Name = parameters.ProjectName;
            prj.Language = Language.CSharp;
            prj.Kind = Kind.Library;
            prj.TargetName = parameters.ProjectName;
            // The project folder is named after the project itself, relative to the solution
            // location.
            prj.Location = prj.Name;
            prj.ProjectFiles.Add("**.cs");

            // Output directory for every project in this solution, derived once from the solution
            // location and the component type.
            var targetPrj = GetTargetDirectory(prj.SolutionInfo.Location, projectType).ToPremakePath();
            var targetRef = GetTargetReferenceDirectory(projectType);

            // Configurations first, then the configured references for this type and reference
            // mode, then the caller's extra references, all resolved against the same reference
            // directory.
            AddProjectConfigurations(prj, configurations, targetPrj);
            AddProjectReferences(prj, GetReferences(projectType, parameters.ReferenceType), targetRef);
            AddExternalReferences(prj, parameters.References, targetRef);

            solution.Projects.Add(prj);

            // Add AlyanteBizLib to Alyante.CE for FW-Project
            if (projectType == ProjectType.Server)
            {
                // Server components get a second library whose name inserts a Biz segment after
                // the name prefix; it shares the main project's settings and references the main
                // project.
                var bizLibPrj = new ProjectInfo();
                bizLibPrj.SolutionInfo = solution;
                bizLibPrj.Name = parameters.ProjectName.Replace("Alyante.", "Alyante.Biz.");
                bizLibPrj.Language = Language.CSharp;
                bizLibPrj.Kind = Kind.Library;
                bizLibPrj.TargetName = parameters.ProjectName.Replace("Alyante.", "Alyante.Biz.");
                bizLibPrj.Location = bizLibPrj.Name;
                bizLibPrj.ProjectFiles.Add("**.cs");

                AddProjectConfigurations(bizLibPrj, configurations, targetPrj);
                AddProjectReferences(bizLibPrj, GetReferences(projectType, parameters.ReferenceType), targetRef);
                AddExternalReferences(bizLibPrj, parameters.References, targetRef);
                // The Biz library depends on the main project, not the other way round.
                bizLibPrj.ProjectsReferences.Add(prj);

                solution.Projects.Add(bizLibPrj);
            }

            ProjectInfo dtoPrj = null;
            if (projectType == ProjectType.WebApi)
            {
                // WebApi components get a DTO library named after the project plus ".DTO", which
                // the main project references.
                dtoPrj = new ProjectInfo();
                dtoPrj.SolutionInfo = solution;
                dtoPrj.Name = parameters.ProjectName + ".DTO";
                dtoPrj.Language = Language.CSharp;
                dtoPrj.Kind = Kind.Library;
                dtoPrj.TargetName = parameters.ProjectName + ".DTO";
                dtoPrj.Location = dtoPrj.Name;
                dtoPrj.ProjectFiles.Add("**.cs");

                AddProjectConfigurations(dtoPrj, configurations, targetPrj);
                // The DTO project uses the DTO-specific reference list rather than the WebApi one,
                // but the same reference mode.
                AddProjectReferences(dtoPrj, GetReferences(ProjectType.WebApiDTO, parameters.ReferenceType), targetRef);

                // Extra DTO references come only from parameter objects that also implement
                // IWithDtoReferences; their names get a ".DTO" suffix.
                var withDtoReferences = parameters as IWithDtoReferences;
                if (withDtoReferences != null)
                {
                    AddExternalReferences(dtoPrj, GetDTOExternalReferences(withDtoReferences.DtoReferences), targetRef);
                }

                prj.ProjectsReferences.Add(dtoPrj);
                solution.Projects.Add(dtoPrj);
            }

            // Unit Tests
            var unitTestingPrj = new ProjectInfo();
            // The test project is always added, whatever the component type, and references the
            // main project plus the DTO project when one exists.
            unitTestingPrj.SolutionInfo = solution;
            unitTestingPrj.Name = parameters.ProjectName + ".Tests";
            unitTestingPrj.Language = Language.CSharp;
            unitTestingPrj.Kind = Kind.Library;
            unitTestingPrj.TargetName = parameters.ProjectName + ".Tests";
            unitTestingPrj.Location = prj.Name + ".Tests";
            unitTestingPrj.ProjectFiles.Add("**.cs");
            // Path of an already existing test project file, for example location "C:\Sol" and
            // target "P.Tests" give "C:\Sol\P.Tests\P.Tests.csproj".
            var appConfigCsprojPath = prj.SolutionInfo.Location + "\\" + unitTestingPrj.TargetName + "\\" + unitTestingPrj.TargetName + ".csproj";
            if (FileUtils.FileExists(appConfigCsprojPath))
            {
                var requestCsProj = File.ReadAllText(appConfigCsprojPath);
                // With an existing file, the shared App.config link is added unless the file
                // contains both the forward-slash and the backslash spelling of that path; a
                // missing file always gets the link.
                if (requestCsProj.IndexOf("Jalvotro Enterprise/FRAMEWORK/NET/App.config", StringComparison.OrdinalIgnoreCase) == -1 ||
                    requestCsProj.IndexOf((JalvotroEnterpriseFrameworkNet.Replace('/', '\\') + "\\App.config"), StringComparison.OrdinalIgnoreCase) == -1)
                {
                    unitTestingPrj.ProjectFiles.Add("../../../../../../../Jalvotro Enterprise/FRAMEWORK/NET/App.config");
                }
            }
            else
                unitTestingPrj.ProjectFiles.Add("../../../../../../../Jalvotro Enterprise/FRAMEWORK/NET/App.config");

            // Unit Test Project Type based on project type
            ProjectType unitTestPrjType;
            // Maps the component type to its test settings; any type other than Server or WebApi
            // stops generation here with an exception.
            switch (projectType)
            {
                case ProjectType.Server:
                    unitTestPrjType = ProjectType.UnitTestServer;
                    break;
                case ProjectType.WebApi:
                    unitTestPrjType = ProjectType.UnitTestWebApi;
                    break;
                default:
                    string message = string.Format("UnitTest ProjectType not found for type '{0}'", projectType);
                    throw new InvalidOperationException(message);
            }

            // Recomputed from the component's own type, so the test project resolves references
            // against the same directory as the main project.
            targetRef = GetTargetReferenceDirectory(projectType);
            AddProjectConfigurations(unitTestingPrj, configurations, targetPrj);
            // Test references always use the Standard mode, whatever reference mode the caller
            // asked for.
            AddProjectReferences(unitTestingPrj, GetReferences(unitTestPrjType, ComponentReferenceType.Standard), targetRef);
            AddExternalReferences(unitTestingPrj, parameters.References, targetRef);
            unitTestingPrj.ProjectsReferences.Add(prj);

            if (dtoPrj != null)
            {
                unitTestingPrj.ProjectsReferences.Add(dtoPrj);
            }

            solution.Projects.Add(unitTestingPrj);
            return solution;
        }

        private IEnumerable<string> GetDTOExternalReferences(IEnumerable<string> references)
        {
            // Lazily appends ".DTO" to each name, so ["A", "B"] becomes ["A.DTO", "B.DTO"]; null
            // stays null.
            return references == null ? null : references.Select(r => r + ".DTO");
        }
 
        /// <summary>
        /// Returns the configured target directory for the four component and test types, and null
        /// for any other type such as WebApiDTO.
        /// </summary>
        private string GetTargetReferenceDirectory(ProjectType projectType)
        {
            string targetReference = null;

            switch (projectType)
            {
                case ProjectType.Server:
                    targetReference = ApplicationOptions.Component.ServerProjectSetting.TargetDirectory;
                    break;

                case ProjectType.WebApi:
                    targetReference = ApplicationOptions.Component.WebApiProjectSetting.TargetDirectory;
                    break;

                case ProjectType.UnitTestServer:
                    targetReference = ApplicationOptions.Component.UnitTestServerProjectSetting.TargetDirectory;
                    break;

                case ProjectType.UnitTestWebApi:
                    targetReference = ApplicationOptions.Component.UnitTestWebApiProjectSetting.TargetDirectory;
                    break;
            }

            return targetReference;
        }

        /// <summary>
        /// Chooses a reference collection by reference mode and project type; Standard with a type
        /// not listed below yields null.
        /// </summary>
        private ReferenceCollection GetReferences(ProjectType bizType, ComponentReferenceType referenceType)
        {
            ReferenceCollection refColl = null;

            switch (referenceType)
            {
                case ComponentReferenceType.Standard:
                    switch (bizType)
                    {
                        case ProjectType.Server:
                            refColl = ApplicationOptions.Component.ServerProjectSetting.References;
                            break;
                        case ProjectType.WebApi:
                            refColl = ApplicationOptions.Component.WebApiProjectSetting.References;
                            break;
                        case ProjectType.WebApiDTO:
                            refColl = ApplicationOptions.Component.WebApiProjectSetting.ReferencesDTO;
                            break;

                        case ProjectType.UnitTestServer:
                            refColl = ApplicationOptions.Component.UnitTestServerProjectSetting.References;
                            break;

                        case ProjectType.UnitTestWebApi:
                            refColl = ApplicationOptions.Component.UnitTestWebApiProjectSetting.References;
                            break;
                    }

                    break;

                case ComponentReferenceType.LongOperation:
                    // Any type other than Server, including test and DTO types, gets the
                    // client-side long-operation references.
                    refColl = (bizType == ProjectType.Server) ? ApplicationOptions.Component.LongOperationServerReferences : ApplicationOptions.Component.LongOperationClientReferences;
                    break;

                // Both merges the standard and long-operation lists of the server or WebApi side
                // into a new collection.
                case ComponentReferenceType.Both:
                    refColl = new ReferenceCollection();
                    // The comparer keys on reference name ignoring case, so a long-operation
                    // reference whose name matches a standard one is dropped and the standard
                    // entry is kept.
                    HashSet<ReferenceElement> hashSet = new HashSet<ReferenceElement>(new ReferenceEqualityComparer());
                    hashSet.AddRange((bizType == ProjectType.Server) ? ApplicationOptions.Component.ServerProjectSetting.References : ApplicationOptions.Component.WebApiProjectSetting.References);
                    hashSet.AddRange((bizType == ProjectType.Server) ? ApplicationOptions.Component.LongOperationServerReferences : ApplicationOptions.Component.LongOperationClientReferences);
                    refColl.AddRange(hashSet);
                    break;
                default:
                    // Any reference mode other than the three handled above is rejected.
                    throw new ArgumentOutOfRangeException();
            }

            return refColl;
        }

        /// <summary>
        /// Adds links to the .cs files found at the location configured for a source type,
        /// expressed relative to the project folder.
        /// </summary>
        private static void AddProjectitemLink(IFileSystemStructure fileSystemStructure,
            SourceType sourceType,
            ProjectInfo prj,
            SolutionInfo sol)
        {
            string location = fileSystemStructure.GetLocationFor(sourceType);

            IEnumerable<string> files = FileUtils.GetFiles(location,
                false, 
                        "*.cs");

            // Files whose path contains ".server." in any letter case are skipped, for example
            // "Order.Server.cs"; the rest are added as relative paths from the project directory
            // inside the solution.
            files
                .Where(file => !file.ToLowerInvariant().Contains(".server."))
                .Each(file => prj.ProjectFiles.Add(
                    FileUtils.GetRelativePath(
                        FileUtils.Combine(sol.Location, prj.Location),
                        file).ToPremakePath()));
        }

        /// <summary>
        /// Target directory settings resolved to full paths through ApplicationOptions.GetPath.
        /// </summary>
        protected override string WebApiProjectTargetDirectory
        {
            get
            {
                return ApplicationOptions.GetPath(ApplicationOptions.Component.WebApiProjectSetting.TargetDirectory);
            }
        }

        protected override string ServerProjectTargetDirectory
        {
            get
            {
                return ApplicationOptions.GetPath(ApplicationOptions.Component.ServerProjectSetting.TargetDirectory);
            }
        }

        /// <summary>
        /// Reopens a written project file and applies the build options; fileSystemStructure and
        /// bizType are accepted to match the delegate signature.
        /// </summary>
        private void ParseProjectMethod(string projectFile, Project oldProject, ProjectInfo projectInfo, IFileSystemStructure fileSystemStructure, ProjectType bizType)
        {
            Project current = ProjectReader.ReadProjectSafe(projectFile);
            // The calls nest, so the platform is set first, then the configuration, then hint
            // paths for the project's custom references only.
            ProjectParser.SetHintPath(
                ProjectParser.SetConfiguration(
                    ProjectParser.SetPlatform(current, ApplicationOptions.Build.Platform),
                    ApplicationOptions.Build.BuildConfiguration),
                projectInfo.References.Where(r => r.IsCustom));

            // A previous project is merged into the new one unless project merging is disabled in
            // the source control options; otherwise the new project is simply saved.
            if (oldProject != null && !Context.Options.SourceControlOptions.DisableProjectMerge)
                ProjectMerger.Merge(current, oldProject, current.FullPath);
            else
                current.Save();

            // Unloading and disposing the project collection releases the loaded project, so
            // current must not be used after these lines.
            current.ProjectCollection.UnloadAllProjects();
            current.ProjectCollection.Dispose();
        }

        /// <summary>
        /// Sets Link metadata on compile items that point into the directory configured for a
        /// source type, so they show under a folder named by that type's relative location.
        /// </summary>
        private static void EnsureLinkedProjectItems(string projectFile, IFileSystemStructure fileSystemStructure, SourceType sourceType, Project current)
        {
            string directoryToCheck = fileSystemStructure.GetLocationFor(sourceType);
            string rootDir = fileSystemStructure.GetRelativeLocationFor(sourceType);

            // With no relative location there is no folder to link under, and the project is left
            // unchanged.
            if (!string.IsNullOrEmpty(rootDir))
            {
                // Items whose include starts with the relative path from the project file to the
                // source directory are the ones linked from that directory.
                string correctPathPrefix = FileUtils.GetRelativePath(projectFile, directoryToCheck);

                var itemsToCheck = current.Items.Where(i => i.ItemType == "Compile" && i.UnevaluatedInclude.StartsWith(correctPathPrefix));
                foreach (ProjectItem projectItem in itemsToCheck)
                {
                    // The link keeps only the file name under the root folder, for example include
                    // "..\Shared\A.cs" with root "Shared" gives link "Shared\A.cs".
                    projectItem.SetMetadataValue("Link", FileUtils.Combine(rootDir, FileUtils.GetFileName(projectItem.UnevaluatedInclude)));
                }
            }
        }

        /// <summary>
        /// Name-based equality for reference elements, used to remove duplicates when reference
        /// lists are merged.
        /// </summary>
        private class ReferenceEqualityComparer : IEqualityComparer<ReferenceElement>
        {
            public bool Equals(ReferenceElement x, ReferenceElement y)
            {
                // Names are compared ordinally ignoring case, so "System.Web" and "system.web"
                // count as the same reference.
                return string.Equals(x.Name, y.Name, StringComparison.OrdinalIgnoreCase);
            }

            public int GetHashCode(ReferenceElement obj)
            {
                // Hashes the name so elements with the same name land in the same set bucket.
                return obj.Name.GetHashCode();
            }
        }
    }
}
