/*
 * Holds a snapshot of MSBuild project descriptions and resolves a reference name to the single
 * project whose TargetName matches it. The constructor copies the given sequence into a private
 * list, and both lookup and enumeration read only that list.
 */
namespace SolraDex.AlyCE.ProjectGenerator.Model.MsBuild
{
    using System;
    using System.Collections;
    using System.Collections.Generic;
    using System.Linq;
    using System.Text;

    using SolraDex.AlyCE.ProjectGenerator.Utils;

    public class MsbuildProjectInfoCollection : IEnumerable<MsbuildProjectInfo>
    {
        private readonly List<MsbuildProjectInfo> _projects;

        public MsbuildProjectInfoCollection(IEnumerable<MsbuildProjectInfo> projects)
        {
            Check.NotNull(projects, "projects");

            _projects = projects.ToList();
        }

        /// <summary>
        /// Returns null when no project matches and the project when exactly one does, but throws
        /// when two or more share the target name.
        /// </summary>
        public MsbuildProjectInfo GetSingleReferenceOrThrow(string targetName)
        {
            // String equality here is ordinal and case-sensitive.
            var founded = _projects.Where(p => p.TargetName == targetName).ToArray();
            if (founded.Length == 0)
            {
                return null;
            }

            if (founded.Length > 1)
            {
                var msg = new StringBuilder();

                msg.AppendFormat("Invalid project(s) found, generator was unable to detect correct project to solve reference [{0}] ", targetName)
                   .AppendLine("because exists more than 1 project wich generate output with that name.");

                // Each colliding project's name, target name and location is listed so the message
                // shows which projects clash.
                foreach (var p in founded)
                {
                    msg.AppendLine(string.Format("Project {0} has targetName {1} and is located in {2}", p.Name, p.TargetName, p.Location));
                }

                throw new InvalidOperationException(msg.ToString());
            }

            return founded[0];
        }

        public IEnumerator<MsbuildProjectInfo> GetEnumerator()
        {
            return _projects.GetEnumerator();
        }

        /// <summary>
        /// The non-generic enumerator forwards to the generic one over the same list.
        /// </summary>
        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }
    }
}
