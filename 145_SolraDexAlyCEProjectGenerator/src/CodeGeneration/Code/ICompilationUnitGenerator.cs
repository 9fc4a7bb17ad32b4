/*
 * Contract for a generator that yields its output as a sequence of compilation units.
 */
namespace SolraDex.AlyCE.ProjectGenerator.CodeGeneration.Code
{
    using System.Collections.Generic;
    using SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities;

    public interface ICompilationUnitGenerator
    {
        IEnumerable<CompilationUnit> Generate();
    }
}
