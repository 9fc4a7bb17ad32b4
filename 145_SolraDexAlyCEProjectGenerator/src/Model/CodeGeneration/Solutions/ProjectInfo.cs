/*
 * Holds the in-memory description of a generated project: its identity, kind and language,
 * references to other ProjectInfo instances, per-configuration defines and flags, and the files
 * and include paths it contains. Collection properties are created in the constructors and exposed
 * with private setters, so callers add to them rather than replace them.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using SolraDex.AlyCE.ProjectGenerator.IO;

namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Solutions
{
    /// <summary>
    /// Only fields can carry this attribute, and its string is fixed when the attribute is
    /// constructed.
    /// </summary>
    [AttributeUsage(AttributeTargets.Field)]
    public sealed class PremakeValueAttribute : Attribute
    {
        public PremakeValueAttribute(string premakeValue)
        {
            this.PremakeValue = premakeValue;
        }

        public string PremakeValue { get; private set; }
    }

    [DebuggerDisplay("Name = {Name}, Location = {Location}")]
    public class ProjectInfo
    {
        public ProjectInfo()
        {
            ProjectsReferences = new List<ProjectInfo>();
            ProjectConfigurations = new List<ProjectConfiguration>();
            References = new List<Reference>();
            // Both sets compare case-insensitively, so adding "Src\A.cs" after "src\a.cs" leaves a
            // single entry.
            ProjectFiles = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
            IncludePaths = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
        }

        public string FullName
        {
            // SolutionInfo must be assigned before this is read; the path joins the solution
            // location, the project's own Location and its Name, then appends ".csproj".
            get { return FileUtils.Combine(SolutionInfo.Location, Location, Name) + ".csproj"; }
        }

        public string Name { get; set; }
        public string TargetName { get; set; }
        public Kind Kind { get; set; }
        public ICollection<ProjectInfo> ProjectsReferences { get; private set; }
        public ICollection<ProjectConfiguration> ProjectConfigurations { get; private set; }
        public Language Language { get; set; }
        public ICollection<Reference> References { get; private set; }
        public SolutionInfo SolutionInfo { get; set; }
        public string Location { get; set; }
        public string PrebuildCommand { get; set; }
        public string PostbuildCommand { get; set; }
        public string OutputName { get; set; }

        public string LibDirectory { get; set; }
        public ICollection<string> ProjectFiles { get; private set; }
        public ICollection<string> IncludePaths { get; private set; }

        public override string ToString()
        {
            return Name;
        }
    }

    public class Reference
    {
        public string Name { get; set; }
        public bool IsCustom { get; set; }
        public string HintPath { get; set; }

        public override string ToString()
        {
            return Name;
        }
    }

    public class ProjectConfiguration : Configuration
    {
        public ProjectConfiguration()
        {
            Defines = new List<string>();
            Flags = new List<Flag>();
        }

        public ICollection<string> Defines { get; private set; }
        public string TargetDir { get; set; }
        public ICollection<Flag> Flags { get; private set; }

        public override string ToString()
        {
            // Example: Name "Debug", Defines A and B and TargetDir "bin" yield "Debug { A;B }
            // bin"; the doubled braces in the format string print as single braces.
            return Name + string.Format(" {{ {0} }} ", string.Join(";", Defines)) + TargetDir; 
        }
    }
}
