/*
 * Models projects for the MSBuild step: a request naming where to search for projects and how to
 * build them, the per-project info with its references and test flag, the event data raised per
 * built project, and a build status with errors and warnings. MsbuildProjectInfo identity rests on
 * Name and TargetName only, so equality and hashing ignore its location and references.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Linq;
using SolraDex.AlyCE.ProjectGenerator.UnitTesting.Contracts;
using SolraDex.AlyCE.ProjectGenerator.Utils;

namespace SolraDex.AlyCE.ProjectGenerator.Model.MsBuild
{
    internal class BuildProjectEventArgs : EventArgs
    {
        public BuildProjectEventArgs(MsbuildProjectInfo projectInfo, BuildStatus status)
        {
            ProjectInfo = projectInfo;
            // Successful is copied once here; later changes to status.Successful are not reflected
            // in it.
            Successful = status.Successful;
            BuildStatus = status;
        }
        public MsbuildProjectInfo ProjectInfo { get; private set; }
        public bool Successful { get; private set; }
        public BuildStatus BuildStatus { get; private set; }
    }
    internal class ProjectBuildInfo
    {
        public bool BuildTestProjects { get; set; }
        public string Configuration { get; set; }
        public string Platform { get; set; }
        public string Target { get; set; }
    }
    internal class ProjectBuildRequest
    {
        /// <summary>
        /// Both parts are created here and exposed with private setters, so every request has
        /// location and build sections ready to fill in.
        /// </summary>
        public ProjectBuildRequest()
        {
            LocationInfo = new ProjectLocationInfo();
            BuildInfo = new ProjectBuildInfo();
        }

        public ProjectLocationInfo LocationInfo { get; private set; }
        public ProjectBuildInfo BuildInfo { get; private set; }
    }
    internal class ProjectLocationInfo
    {
        public ProjectLocationInfo()
        {
            SearchLocations = new List<string>();
            DependencySearchLocations = new List<string>();
        }
        public string SearchCriteria { get; set; }
        public ICollection<string> SearchLocations { get; private set; }
        public ICollection<string> DependencySearchLocations { get; private set; }
    }

    [DebuggerDisplay("TestProject = {IsTestProject}, Name = {Name}, TargetName = {TargetName}")]
    public class MsbuildProjectInfo : IProject
    {
        public MsbuildProjectInfo(string location, string name, string targetName, IEnumerable<string> references, IEnumerable<string> projectReferences, bool isTestProject, string outputName)
        {
            // Location, name and target name must be non-empty; references, project references and
            // output name are stored without checks.
            if(string.IsNullOrEmpty(location))throw new ArgumentNullException("location");

            if (string.IsNullOrEmpty(name)) throw new ArgumentNullException("name");
            
            if (string.IsNullOrEmpty(targetName)) throw new ArgumentNullException("targetName");

            IsTestProject = isTestProject;
            
            Location = location;
            
            Name = name;
            
            TargetName = targetName;

            ProjectReferences = projectReferences;

            References = references;

            OutputName = outputName;
        }

        public bool IsTestProject { get; set; }

        public string Location { get; private set; }

        public string Name { get; private set; }
        public string TargetName { get; private set; }

        public string OutputName { get; private set; }

        public IEnumerable<string> References { get; private set; }

        public IEnumerable<string> ProjectReferences { get; private set; }

        /// <summary>
        /// Yields references first, then project references, lazily on each enumeration; both
        /// sequences must be non-null when enumerated.
        /// </summary>
        public IEnumerable<string> AllReferences { get { return References.Concat(ProjectReferences); } }

        public IProjectBuildInfo BuildStatus { get; set; }

        public override string ToString()
        {
            return Name;
        }

        protected bool Equals(MsbuildProjectInfo other)
        {
            // Projects at different locations but with the same Name and TargetName compare equal;
            // the comparison is ordinal and case-sensitive.
            return string.Equals(Name, other.Name) && string.Equals(TargetName, other.TargetName);
        }

        public override bool Equals(object obj)
        {
            if (obj == null) return false;
            if (ReferenceEquals(this, obj)) return true;
            // Requires an exact type match, so an instance never equals an instance of a subclass
            // even with the same names.
            if (obj.GetType() != this.GetType()) return false;
            return Equals((MsbuildProjectInfo) obj);
        }

        public override int GetHashCode()
        {
            unchecked
            {
                // The 397 multiplier mixes the two hashes, and unchecked lets the product wrap on
                // overflow instead of throwing; the constructor guarantees both names are
                // non-null.
                int hashCode = Name.GetHashCode();
                hashCode = (hashCode*397) ^ TargetName.GetHashCode();
                return hashCode;
            }
        }
    }


    public class ProjectBuildStatus : IProjectBuildInfo
    {
        public bool HasBuilt { get; set; }
        public IEnumerable<string> Errors { get; set; }
        public IEnumerable<string> Warnings { get; set; }
    }
}
