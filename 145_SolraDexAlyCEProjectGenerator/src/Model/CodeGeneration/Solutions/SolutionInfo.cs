using System.Collections.Generic;

namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Solutions
{
    /// <summary>
    ///     Solution information
    /// </summary>
    public class SolutionInfo
    {
        /// <summary>
        ///     Constructor
        /// </summary>
        public SolutionInfo()
        {
            // All collections are created here and exposed with private setters, so callers fill
            // them in place and never get null; an empty list means none were configured.
            Projects = new List<ProjectInfo>();
            Configurations = new List<Configuration>();
            LibDirectories = new List<string>();
            // Platforms holds Platfrom instances, whose text form is the PlatformType enum name.
            Platforms = new List<Platfrom>();
        }

        /// <summary>
        ///     Collection of the Projects
        /// </summary>
        public ICollection<ProjectInfo> Projects { get; private set; }

        /// <summary>
        ///     Collection of Configurations
        /// </summary>
        public ICollection<Configuration> Configurations { get; private set; }

        /// <summary>
        ///     Collection of platforms
        /// </summary>
        public ICollection<Platfrom> Platforms { get; private set; }

        /// <summary>
        ///     Name of the Solution
        /// </summary>
        public string Name { get; set; }

        /// <summary>
        ///     Location of the Solution
        /// </summary>
        public string Location { get; set; }

        /// <summary>
        ///     Assembly directories required to compile all projects.
        /// </summary>
        public ICollection<string> LibDirectories { get; private set;}

        /// <summary>
        ///     CLR Framework.
        /// </summary>
        public string Framework { get; set; }
    }
}
