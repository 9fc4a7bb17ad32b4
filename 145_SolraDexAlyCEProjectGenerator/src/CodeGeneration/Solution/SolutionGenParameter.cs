namespace SolraDex.AlyCE.ProjectGenerator.CodeGeneration.Solution
{
    using System.Collections.Generic;
    using SolraDex.AlyCE.ProjectGenerator.CodeGeneration.Solution.Base;
    using SolraDex.AlyCE.ProjectGenerator.Model;

    /// <summary>
    /// The solution and main project names of a component, with its external references.
    /// </summary>
    public class SolutionGenParameter : ISolutionGenParameter
    {
        public SolutionGenParameter(string solutionName, string projectName, IEnumerable<string> references, ComponentReferenceType referenceType = ComponentReferenceType.None)
        {
            SolutionName = solutionName;
            ProjectName = projectName;
            References = references;
            ReferenceType = referenceType;
        }

        public string SolutionName { get; set; }
        public string ProjectName { get; set; }
        public IEnumerable<string> References { get; set; }
        public ComponentReferenceType ReferenceType { get; set; }
    }
}
