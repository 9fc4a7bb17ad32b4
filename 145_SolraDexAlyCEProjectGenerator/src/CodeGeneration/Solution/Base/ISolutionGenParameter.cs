/*
 * Input for solution generation: the solution and project names, reference names and a component
 * reference type.
 */
namespace SolraDex.AlyCE.ProjectGenerator.CodeGeneration.Solution.Base
{
    using System.Collections.Generic;
    using SolraDex.AlyCE.ProjectGenerator.Model;

    public interface ISolutionGenParameter
    {
        string SolutionName { get; set; }
        string ProjectName { get; set; }
        IEnumerable<string> References { get; set; }
        /// <summary>
        /// This is a flags value; Both equals 3, which is Standard plus LongOperation.
        /// </summary>
        ComponentReferenceType ReferenceType { get; set; }
    }
}
