/*
 * Turns a SolutionInfo model into a text build-definition script. TransformText passes the stored
 * Solution to ProcessTemplate, which writes the solution header and then, for each project in
 * order, a project header, a body and its configuration blocks into GenerationEnvironment.
 * Indentation is a stack shared by every write method, so the order of push and pop calls decides
 * the nesting. GetFromEnum maps enum values to script keywords through PremakeValueAttribute.
 */
#pragma warning disable 1591

namespace SolraDex.AlyCE.ProjectGenerator.Templates {
    using System.Linq;
    
    
    /// <summary>
    /// Class to produce the template output
    /// </summary>
    
    #line 1 "D:\AlyCE_CG\AlyCE\SolraDex.AlyCE.ProjectGenerator\CodeGeneration\Templates\SolutionTemplate.tt"
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.TextTemplating", "12.0.0.0")]
    public class SolutionTemplate : SolutionTemplateBase
    {
        /// <summary>
        /// Create the template output
        /// </summary>
        public virtual string TransformText()
        {
            // Output accumulates in the base class's GenerationEnvironment, and the returned
            // string is its full contents at this point.
            this.ProcessTemplate(this.Solution);
            return this.GenerationEnvironment.ToString();
        }

        private void ProcessTemplate(SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Solutions.SolutionInfo solution)
        {
            WriteFileHeader(solution);

            // A blank line comes before each project to separate the blocks; with no projects only
            // the solution header is emitted.
            foreach (var prj in solution.Projects)
            {
                WriteLine(string.Empty);
                WriteProjectHeader(prj.Name);
                WriteProjectBody(prj);
            }
        }

        private void WriteFileHeader(SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Solutions.SolutionInfo solution)
        {
            this.WriteLine("-- Definition file for solution {0}", solution.Name);
            this.WriteLine("solution \"{0}\"", solution.Name);
            // Two indent levels are pushed here and never popped. Solution settings sit one tab in
            // and each project header two tabs in; project bodies then go to three tabs and
            // configuration settings to four.
            this.PushIndent("	");
            this.WriteLine("--framework \"{0}\"", solution.Framework);
            // libdirs is left out when the list is empty, whereas configurations and platforms are
            // always written and give empty braces when there are none.
            if (solution.LibDirectories.Any())
                this.WriteLine("libdirs {{ {0} }}", string.Join(",", solution.LibDirectories.Select((ld) => "\"" + ld + "\"")));
            this.WriteLine("configurations {{ {0} }}", string.Join(",", solution.Configurations.Select((c) => "\"" + c.Name + "\"")));
            // Each platform type is translated through GetFromEnum, so a type whose member lacks
            // the attribute yields an empty quoted string.
            this.WriteLine("platforms {{ {0} }}", string.Join(",", solution.Platforms.Select((p) => "\"" + this.GetFromEnum(p.Type) + "\"")));
            this.PushIndent("	");
        }

        private void WriteProjectHeader(string projectName)
        {
            this.WriteLine("-- Definition for the project {0}", projectName);
            this.WriteLine("project \"{0}\"", projectName);
        }

        private void WriteProjectBody(SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Solutions.ProjectInfo prj)
        {
            // This push is balanced by the PopIndent at the end, which returns to the project
            // header level for the next project.
            this.PushIndent("	");
            this.WriteLine("targetname \"{0}\"", prj.TargetName);
            this.WriteLine("location \"{0}\"", prj.Location);
            this.WriteLine("kind \"{0}\"", this.GetFromEnum(prj.Kind));
            this.WriteLine("language \"{0}\"", this.GetFromEnum(prj.Language));
            if (prj.PrebuildCommand != null && !string.IsNullOrEmpty(prj.PrebuildCommand))
                this.WriteLine("prebuildcommands {{ \"{0}\" }}", prj.PrebuildCommand);
            if (prj.PostbuildCommand != null && !string.IsNullOrEmpty(prj.PostbuildCommand))
                this.WriteLine("postbuildcommands {{ \"{0}\" }}", prj.PostbuildCommand);
            // A second targetname line is written only when OutputName is non-empty and differs
            // from the project name.
            if (prj.OutputName != null && !string.IsNullOrEmpty(prj.OutputName) && prj.OutputName != prj.Name)
                this.WriteLine("targetname \"{0}\"", prj.OutputName);
                
            if (prj.IncludePaths.Any())
                this.WriteLine("includedirs  {{ {0} }}", string.Join(",", prj.IncludePaths.Select((pf) => "\"" + pf + "\"")));

            // Each file path is prefixed with the project name, so "src/a.cs" in project "Core"
            // becomes "Core/src/a.cs". The line is written even when there are no files.
            this.WriteLine("files {{ {0} }} ", string.Join(",", prj.ProjectFiles.Select((pf) => "\"" + prj.Name + "/" + pf + "\"")));
            
            this.WriteLine("excludes { \"**/bin/**\", \"**/obj/**\" } ");

            // Assembly references come first, then project references, both by name only, and they
            // are joined with commas into one links list.
            var references = prj.References.Select((r) => "\""+r.Name+"\"").Concat( prj.ProjectsReferences.Select((p) => "\"" + p.Name + "\""));
            this.WriteLine("links {{ {0} }}", string.Join(",", references));

            foreach (var projectConfig in prj.ProjectConfigurations)
                this.WriteProjectConfiguration(projectConfig);

            this.PopIndent();
        }

        private void WriteProjectConfiguration(SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Solutions.ProjectConfiguration config)
        {
            this.WriteLine(string.Empty);
            this.WriteLine("configuration \"{0}\"",config.Name);
            // Settings inside a configuration are indented one level deeper, and the matching
            // PopIndent restores the project level.
            this.PushIndent("	");

            this.WriteLine("defines {{ {0} }}", string.Join(",", config.Defines.Select((d) => "\"" + d + "\"")));

            if (config.Flags.Any())
                this.WriteLine("flags {{ {0} }}", string.Join(",", config.Flags.Select((f) => "\"" + this.GetFromEnum(f) + "\"")));
           
            this.WriteLine("targetdir \"{0}\"", config.TargetDir);
            
            this.PopIndent();
        }
        #line default
        #line hidden

        #region Fields

        public SolutionTemplate(SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Solutions.SolutionInfo solutionInfo)
        {
            // Rejecting null here ensures that Solution is set before TransformText dereferences
            // it.
            if (solutionInfo == null)
                throw new System.ArgumentNullException("solutionInfo");

            Solution = solutionInfo;
        }

        public SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Solutions.SolutionInfo Solution { get; private set; }
    
        #endregion
        public string GetFromEnum(System.Enum value)
        {
            // The value's text is used as a member name, so a value named X resolves to the enum
            // field X. Its PremakeValueAttribute text is returned, or an empty string when the
            // field has no such attribute.
            var member = value.GetType().GetMember(value.ToString()).FirstOrDefault();
            var attribute = (SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Solutions.PremakeValueAttribute)System.Attribute.GetCustomAttribute(member, typeof(SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Solutions.PremakeValueAttribute));
            return attribute == null ? string.Empty : attribute.PremakeValue;
        }
    }
}
