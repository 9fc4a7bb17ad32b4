using System.Collections.Generic;
using System.Text;

namespace SolraDex.AlyCE.ProjectGenerator.Model.Solution
{
    /// <summary>
    /// The projects of a solution file, written back in their order.
    /// </summary>
    public class SolutionProjects : List<Project>, ISolutionElement
    {
        /// <summary>
        /// The projects are not wrapped: each writes its own tokens.
        /// </summary>
        public string StartToken { get { return string.Empty; } }

        public string EndToken { get { return string.Empty; } }

        public string ToSolutionString(string indent = "")
        {
            var sb = new StringBuilder();
            foreach (var project in this)
                sb.Append(project.ToSolutionString(indent));
            return sb.ToString();
        }
    }
}
