/*
 * Identifies a test by its name, assembly and full class name, together with its traits.
 */
namespace SolraDex.AlyCE.ProjectGenerator.UnitTesting.Contracts
{
    using System.Collections.Generic;

    public interface ITestDefinition
    {
        string TestName { get; }
        string AssemblyName { get; }
        string FullClassName { get; }
        IEnumerable<ITestTrait> TestTraits { get; }
    }
}
