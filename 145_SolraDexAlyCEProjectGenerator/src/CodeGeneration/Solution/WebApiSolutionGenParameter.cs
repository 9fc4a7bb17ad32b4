using System.Collections.Generic;
using SolraDex.AlyCE.ProjectGenerator.CodeGeneration.Solution.Base;
using SolraDex.AlyCE.ProjectGenerator.Model;

namespace SolraDex.AlyCE.ProjectGenerator.CodeGeneration.Solution
{
    /// <summary>
    /// Solution generation parameters for a Web API project, carrying the DTO references alongside
    /// the ordinary references.
    /// </summary>
    internal sealed class WebApiSolutionGenParameter : SolutionGenParameter, IWithDtoReferences
    {
        public WebApiSolutionGenParameter(
            string solutionName,
            string projectName,
            IEnumerable<string> references,
            IEnumerable<string> dtoReferences,
            ComponentReferenceType referenceType = ComponentReferenceType.None)
            : base(solutionName, projectName, references, referenceType)
        {
            // Stored as given, so null is kept and a lazy sequence is enumerated again on each
            // read.
            DtoReferences = dtoReferences;
        }

        public IEnumerable<string> DtoReferences
        {
            get; set;
        }
    }
}
