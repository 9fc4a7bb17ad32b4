/*
 * Build result of a project: whether it built, plus its error and warning messages.
 */
namespace SolraDex.AlyCE.ProjectGenerator.UnitTesting.Contracts
{
    using System.Collections.Generic;

    public interface IProjectBuildInfo
    {
        bool HasBuilt { get; }
        IEnumerable<string> Errors { get; }
        IEnumerable<string> Warnings { get; }
    }
}
