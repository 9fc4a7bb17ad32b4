using System.Collections.Generic;
using System.Linq;
using Microsoft.Build.Evaluation;
using SolraDex.AlyCE.ProjectGenerator.Config;
using SolraDex.AlyCE.ProjectGenerator.Extension;
using SolraDex.AlyCE.ProjectGenerator.IO;
using SolraDex.AlyCE.ProjectGenerator.Model;
using SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Solutions;
using SolraDex.AlyCE.ProjectGenerator.Model.Context;
using SolraDex.AlyCE.ProjectGenerator.Output;
using SolraDex.AlyCE.ProjectGenerator.Templates;
using SolraDex.AlyCE.ProjectGenerator.Utils;
using SolraDex.AlyCE.ProjectGenerator.Utils.Msbuild;

namespace SolraDex.AlyCE.ProjectGenerator.CodeGeneration.Solution
{
    /// <summary>
    /// Generates a solution with premake: the solution description is written as a premake
    /// script beside the sources, premake turns it into the .sln and .csproj files, and each
    /// project file is then completed (and merged with the one it replaces).
    /// </summary>
    internal abstract class BaseSolutionGenerator
    {
        /// <summary>
        /// Folder of the shared framework files that the test projects link.
        /// </summary>
        protected const string JalvotroEnterpriseFrameworkNet = "../../../../../../../Jalvotro Enterprise/FRAMEWORK/NET";

        protected delegate void ParseProjectDelegate(string projectFile, Project oldProject, ProjectInfo projectInfo, IFileSystemStructure fileSystemStructure, ProjectType bizType);

        protected abstract ParseProjectDelegate ParseProject { get; }

        protected abstract SolutionInfo GetSolutionInfo(IFileSystemStructure fileSystemStructure, ProjectType projectType, SolutionGenParameter parameters);

        protected abstract string WebApiProjectTargetDirectory { get; }

        protected abstract string ServerProjectTargetDirectory { get; }

        protected static GenerationContext Context
        {
            get { return GenerationContext.Current; }
        }

        /// <summary>
        /// Writes the premake script of the solution and returns its path; with a premake helper
        /// in place (PremakeHelper.Instance) it also runs premake and completes every project file.
        /// </summary>
        public string GenerateSolution(IFileSystemStructure fileSystemStructure, ProjectType projectType, SolutionGenParameter parameters)
        {
            var solution = GetSolutionInfo(fileSystemStructure, projectType, parameters);
            var scriptPath = FileUtils.Combine(solution.Location, solution.Name + ".lua");
            FileUtils.WriteFile(scriptPath, new SolutionTemplate(solution).TransformText());

            var premake = PremakeHelper.Instance;
            if (premake == null)
            {
                Inform(string.Format("Premake is not available: solution script {0} written, no project generated", scriptPath), PriorityLevel.Warning);
                return scriptPath;
            }

            // The project files that premake is going to replace are read first, so that what was
            // added to them by hand can be merged back.
            var oldProjects = solution.Projects.ToDictionary(p => p, p => ReadOldProject(GetProjectFile(solution, p)));
            Inform(premake.RunPremake(scriptPath), PriorityLevel.Debug);
            foreach (var project in solution.Projects)
            {
                var projectFile = GetProjectFile(solution, project);
                if (FileUtils.FileExists(projectFile))
                    ParseProject(projectFile, oldProjects[project], project, fileSystemStructure, projectType);
            }
            return scriptPath;
        }

        /// <summary>
        /// The solution of a component is named after the component and the project type, e.g.
        /// "Sales.Server".
        /// </summary>
        protected string GetSolutionName(string solutionName, ProjectType projectType)
        {
            return solutionName.CSharpConcat(projectType.ToLocationString());
        }

        /// <summary>
        /// The output folder of the project type, relative to the solution folder.
        /// </summary>
        protected string GetTargetDirectory(string solutionLocation, ProjectType projectType)
        {
            var target = projectType == ProjectType.WebApi || projectType == ProjectType.WebApiDTO || projectType == ProjectType.UnitTestWebApi
                ? WebApiProjectTargetDirectory
                : ServerProjectTargetDirectory;
            return FileUtils.GetRelativePath(FileUtils.Combine(solutionLocation, "x"), target);
        }

        protected static void AddProjectConfigurations(ProjectInfo project, IEnumerable<ProjectConfigurationElement> configurations, string targetDir)
        {
            if (configurations == null)
                return;
            foreach (var element in configurations)
            {
                var configuration = new ProjectConfiguration { Name = element.Name, TargetDir = targetDir };
                if (element.Defines != null)
                    foreach (var define in element.Defines)
                        configuration.Defines.Add(define.Name);
                if (element.Flags != null)
                    foreach (var flag in element.Flags)
                        configuration.Flags.Add(flag.Flag);
                project.ProjectConfigurations.Add(configuration);
            }
        }

        /// <summary>
        /// References of the settings; custom ones (not of the .NET framework) are taken from the
        /// reference folder.
        /// </summary>
        protected static void AddProjectReferences(ProjectInfo project, IEnumerable<ReferenceElement> references, string referenceDirectory)
        {
            if (references == null)
                return;
            foreach (var element in references)
            {
                project.References.Add(new Reference
                {
                    Name = element.Name,
                    IsCustom = element.IsCustom,
                    HintPath = element.IsCustom ? GetHintPath(element.Name, referenceDirectory) : null
                });
            }
        }

        /// <summary>
        /// Assemblies of other components, taken from the reference folder.
        /// </summary>
        protected static void AddExternalReferences(ProjectInfo project, IEnumerable<string> references, string referenceDirectory)
        {
            if (references == null)
                return;
            foreach (var name in references.Where(r => project.References.All(x => x.Name != r)))
                project.References.Add(new Reference { Name = name, IsCustom = true, HintPath = GetHintPath(name, referenceDirectory) });
        }

        private static string GetHintPath(string name, string referenceDirectory)
        {
            var fileName = name.EndsWith(".dll") ? name : name + ".dll";
            return string.IsNullOrEmpty(referenceDirectory) ? fileName : FileUtils.Combine(referenceDirectory, fileName);
        }

        private static string GetProjectFile(SolutionInfo solution, ProjectInfo project)
        {
            return FileUtils.Combine(solution.Location, project.Location, FileUtils.SetExtension(project.Name, "csproj"));
        }

        private static Project ReadOldProject(string projectFile)
        {
            return FileUtils.FileExists(projectFile) ? ProjectReader.ReadProjectSafe(projectFile) : null;
        }

        private static void Inform(string message, PriorityLevel level)
        {
            if (Context != null && Context.OutputManager != null && !string.IsNullOrEmpty(message))
                Context.OutputManager.Inform(message, level);
        }
    }
}
